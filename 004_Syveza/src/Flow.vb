' Manages approval flows for documents: it keeps a cached list of flow profiles, starts, approves,
' declines and closes flows, reassigns document owners, and writes history and admin log entries.
' Almost every member is a thin wrapper around a stored procedure run through the session's
' Invoices object or a DataResult, while flow creation, approval, decline, cancel and payment
' checks go to the session's ApiClient. Profile lookups by id or name read the cached list, which
' LoadStepFlowProfiles fills on first use or on a forced reload and the clear methods drop. Status
' changes follow two paths: SetFlowStatus closes a flow with its final result and may chain into
' MarkReadyForExport, which marks the document ExportReady through the shared session's Flow
' object. Listeners are told through the class events, raised by SetItemFlowStatus and the two
' public raise helpers.
Imports Syveza.Entities
Imports System.Data.SqlClient
Imports Syveza.BFOnline.Library.Enums
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.BFOnline.Library.DTO.NovemberFirst

''' <summary>
''' Most members use the Session given to the constructor, but MarkReadyForExport, the auto-export
''' check in SetFlowStatus and FinalApprove read SharedSession.Session instead, and several members
''' go through _session.Flow, so which session's configuration and Flow object is used depends on
''' the member.
''' </summary>
Public Class Flow
    ''' <summary>
    ''' Backing store for FlowGroup; nothing else in the class reads it.
    ''' </summary>
    Private _FlowGroup As String = String.Empty
    ''' <summary>
    ''' Session given to the constructor; it supplies the database access (Invoices), the API
    ''' client, configuration, users, access control and exception reporting used by nearly every
    ''' member.
    ''' </summary>
    Private _session As Session
    ''' <summary>
    ''' Profile cache. Nothing means not loaded; GetStepFlowProfiles, GetStepFlowprofileById and
    ''' GetStepFlowprofileByName load it on demand, and ClearCache or ClearStepFlowProfileCache set
    ''' it back to Nothing. An empty list counts as loaded, so a failed load is not retried until a
    ''' forced reload or a clear.
    ''' </summary>
    Private _StepFlowProfiles As List(Of StepflowProfile)
    Private _MultiAccept As Boolean = True
    Public Event onDocumentAssigned()
    ''' <summary>
    ''' Raised by SetItemFlowStatus when its RaiseFlowStatusChanged argument is True, and on demand
    ''' by RaiseEventItemFlowStatusChanged.
    ''' </summary>
    Public Event onItemFlowStatusChanged(ItemId As Guid, Status As FlowStatus)
    ''' <summary>
    ''' Raised only through FireonFlowProfilesEdited; the save and delete methods here do not raise
    ''' it.
    ''' </summary>
    Public Event onFlowProfilesEdited()
    Public Property FlowGroup As String
        Get
            Return _FlowGroup
        End Get
        Set(value As String)
            _FlowGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the caller's Session reference; ByRef changes nothing here because the parameter is
    ''' only read.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Runs export validation for the document and then either records the failure or marks the
    ''' document export ready. The validator's array is read as a status flag in element 0 followed
    ''' by the messages, each formatted with the bullet pattern.
    ''' </summary>
    Public Sub MarkReadyForExport(document As Guid)
        Dim r As Boolean
        Dim msgs As String() = SharedSession.Session.Validation.Validate(document, ValidationContext.Export, "   • {0}", False)
        If msgs.Length > 0 Then
            ' Element 0 is parsed as the overall result; Convert.ToBoolean throws on text that is
            ' not a Boolean literal, and nothing in this method catches it.
            r = Convert.ToBoolean(msgs(0))

            ' Shifts the messages one place left to drop the flag, then blanks the last slot, so
            ' the array keeps its length. Example: {"False", "a", "b"} becomes {"a", "b",
            ' Nothing}.
            For i As Integer = 0 To msgs.Length - 2
                msgs(i) = msgs(i + 1)
            Next

            msgs(msgs.Length - 1) = Nothing
        End If

        ' String.Join treats the Nothing slot as empty, so the joined text ends with a line break;
        ' {"a", "b", Nothing} joins to "a", CRLF, "b", CRLF.
        Dim msg = String.Join(vbCrLf, msgs)
        ' Failure is recorded only when the flag is False and some message text remains. An empty
        ' array, a True flag, or a False flag with no messages all take the Else branch and mark
        ' the document ExportReady; r starts as False, so the empty-array case reaches Else only
        ' because msg is empty.
        If r = False And msg.Trim.Length > 0 Then
            ' The same joined text goes into the history log as ExportFailed and onto the document
            ' as a note.
            SharedSession.Session.Flow.AddHistoryEvent(document, HistoryEvent.ExportFailed, msg)
            SharedSession.Session.Notes.Addnote(document, msg)
        Else
            ' ExportReady is one of the statuses SetItemFlowStatus accepts; in this class that
            ' call closes any open flow of the document as FlowCancelled before storing the
            ' status.
            SharedSession.Session.Flow.SetItemFlowStatus(document, FlowStatus.ExportReady)
            SharedSession.Session.Flow.AddHistoryEvent(document, HistoryEvent.ExportReady, "")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when multi-accept is off and the procedure reports, with Result "1", that
    ''' the login has already accepted the document. With multi-accept on it answers False without
    ''' querying, so repeat approvals by one user are not flagged. Errors are reported and treated
    ''' as False.
    ''' </summary>
    Public Function HasApprovedBefore(ByVal DocumentId As Guid, ByVal Login As String) As Boolean
        Try
            ' Reads MultiAccept through the session's Flow object, which evaluates the
            ' STEPFLOW_MULTI_ACCEPT key on every access.
            If _session.Flow.MultiAccept Then Return False

            Dim queryParams As New List(Of QueryParameter)
            queryParams.Add(New QueryParameter("@DocumentId", DbType.Guid, DocumentId))
            queryParams.Add(New QueryParameter("@UserName", DbType.String, Login))

            Using dr As New DataResult("p_StepFlowHasUserAcceptedBefore", queryParams, QueryDestination.Local, _session)
                ' Compared as text, so any other Result, including 0 or a null, falls through to
                ' False.
                If dr.FirstRow("Result").ToString = "1" Then Return True
            End Using

            Return False
        Catch ex As Exception
            _session.Exceptions.Report("StepFlow.HasApprovedBefore():" & ex.Message, ex)
            Return False
        End Try
    End Function

    Public Sub ClearStepFlowProfileCache()
        ' Only drops this class's reference, so any list a caller got from GetStepFlowProfiles
        ' keeps its contents.
        _StepFlowProfiles = Nothing
    End Sub

    ''' <summary>
    ''' Reassigns every document owned by fromUserLogin to toUserLogin as its sole owner and logs a
    ''' System history event per document with historyMessage, authored by the current user. The
    ''' document list is fetched once before the loop, so ownership changes made inside the loop do
    ''' not change which documents are visited.
    ''' </summary>
    Public Sub MoveOwnerDocumentsToUser(ByVal fromUserLogin As String, ByVal toUserLogin As String, ByVal historyMessage As String)
        For Each documentId As Guid In GetDocumentsOwendBy(fromUserLogin)
            ' OnlyOneOwner clears all existing owners of the document before adding the new one.
            FlowTo(toUserLogin, documentId, FlowToUserMethod.OnlyOneOwner, False)
            AddHistoryEvent(documentId, HistoryEvent.System, historyMessage)
        Next
    End Sub

    ''' <summary>
    ''' Collects the DocumentId column of every row from p_Documents_GetByOwner; no rows give an
    ''' empty list, not Nothing.
    ''' </summary>
    Public Function GetDocumentsOwendBy(ByVal userLogin As String) As List(Of Guid)
        Dim documents As New List(Of Guid)
        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@UserLogin", DbType.String, userLogin))

        Using dr As New DataResult("p_Documents_GetByOwner", queryParams, QueryDestination.Local, _session)
            If dr.RowCount > 0 Then
                For Each dataRow As DataRow In dr.Rows
                    ' The value is converted implicitly to Guid, so the column must hold a
                    ' non-null GUID.
                    documents.Add(dataRow("DocumentId"))
                Next
            End If
        End Using

        Return documents
    End Function

    ''' <summary>
    ''' Builds a display string of the document's approvers: each username followed by " - ", then
    ''' the final separator is cut and the text upper-cased. Example: rows "ab" and "cd" give "ab -
    ''' cd - ", trimmed to "ab - cd" and returned as "AB - CD". No rows, no data or an error give an
    ''' empty string.
    ''' </summary>
    Public Function GetApproversAsList(ByVal itemId As Guid) As String
        Try
            ' The function name serves as the accumulator, so the running text is also the value
            ' returned when the Try ends normally.
            GetApproversAsList = String.Empty

            Dim queryParams As New List(Of QueryParameter)
            queryParams.Add(New QueryParameter("@itemid", DbType.Guid, itemId))

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_Flow_GetApproversAsList", queryParams)
            If Not data Is Nothing Then
                If data.Tables.Count > 0 Then
                    For Each rw As DataRow In data.Tables(0).Rows
                        GetApproversAsList = GetApproversAsList + rw("username").ToString & " - "
                    Next
                End If
            End If

            ' Length - 3 removes exactly the trailing " - "; the guard keeps Substring from
            ' running on an empty string.
            If GetApproversAsList <> "" Then GetApproversAsList = GetApproversAsList.Substring(0, GetApproversAsList.Length - 3).ToUpper
        Catch ex As Exception
            _session.Exceptions.Report("GetAprooversAsList(" & itemId.ToString & "):" & ex.Message, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the group names from p_getflowgroups in row order as an array; no rows give an empty
    ''' array.
    ''' </summary>
    Public Function FlowGroups() As String()
        Dim l As New List(Of String)
        Using dataResult As New DataResult("p_getflowgroups", _session)
            If dataResult.RowCount > 0 Then
                For Each dr As DataRow In dataResult.Rows
                    l.Add(dr("groupname").ToString)
                Next
            End If
        End Using

        Return l.ToArray
    End Function

    ''' <summary>
    ''' Writes the profile's header settings; a profile with an empty Id first gets a new Guid,
    ''' assigned on the caller's object, so the caller can read back the id that was stored. Users
    ''' are not saved here (see ClearStepFlowProfileUsers and AddStepFlowProfileUser), and the cache
    ''' is not updated, so GetStepFlowProfiles needs ForceReload or a clear to see the change.
    ''' </summary>
    Public Sub SaveStepFlowProfile(ByRef Profile As StepflowProfile)
        If Profile.Id = Guid.Empty Then Profile.Id = Guid.NewGuid

        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@id", DbType.Guid, Profile.Id))
        queryParams.Add(New QueryParameter("@Name", DbType.String, Profile.Name))
        queryParams.Add(New QueryParameter("@Description", DbType.String, Profile.Description))
        queryParams.Add(New QueryParameter("@FlowType", DbType.Int16, CInt(Profile.StepFlowProfileType)))
        queryParams.Add(New QueryParameter("@isactive", DbType.Boolean, Profile.Active))
        queryParams.Add(New QueryParameter("@Groupname", DbType.String, Profile.GroupName))
        queryParams.Add(New QueryParameter("@visible", DbType.Boolean, Profile.Visible))
        queryParams.Add(New QueryParameter("@RejectCount", DbType.Int32, Profile.RejectCount))
        ' FinalApproveCount is sent as the ApproveCount parameter, and the load methods read it
        ' back from the Approvecount column.
        queryParams.Add(New QueryParameter("@ApproveCount", DbType.Int32, Profile.FinalApproveCount))
        queryParams.Add(New QueryParameter("@MinFlowCount", DbType.Int32, Profile.MinFlowCount))
        _session.Invoices.ExecuteSp("p_AddStepFlowProfile4", queryParams)
    End Sub

    ''' <summary>
    ''' Read from configuration on every access rather than held; only the exact value "1" counts as
    ''' True, so any other value, such as "true" or " 1", gives False.
    ''' </summary>
    Public ReadOnly Property MultiAccept As Boolean
        Get
            If _session.Configuration.GetKeyValue("STEPFLOW_MULTI_ACCEPT") = "1" Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached profile list, loading it from the database first when ForceReload is
    ''' asked for or nothing is cached yet. UseCache with an existing list, even an empty one, skips
    ''' the database.
    ''' </summary>
    Public Function GetStepFlowProfiles(Optional LoadOption As Enumerations.CollectionLoadOption = Enumerations.CollectionLoadOption.UseCache) As List(Of StepflowProfile)

        If LoadOption = Enumerations.CollectionLoadOption.ForceReload Or _StepFlowProfiles Is Nothing Then
            LoadStepFlowProfiles()
        End If

        ' This is the cached list itself, not a copy. ClearStepFlowProfileCache and ClearCache
        ' only drop this class's reference.
        Return _StepFlowProfiles
    End Function

    ''' <summary>
    ''' Deletes the profile in the database only; the cached list keeps it until ClearCache,
    ''' ClearStepFlowProfileCache or a forced reload.
    ''' </summary>
    Public Sub DeleteStepFlowProfile(ByVal StepFlowProfileId As Guid)
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@StepFlowProfileId"
        spParams(0).Value = StepFlowProfileId

        _session.Invoices.ExecuteSp("p_DeleteStepFlowProfile", spParams)
    End Sub

    ''' <summary>
    ''' Returns active flow profile settings by flow profile Id.
    ''' </summary>
    Private Function getActiveFlowProfileData(ByVal id As Guid) As StepflowProfile
        ' A fresh object separate from the cached list, so changes a caller makes to it do not
        ' touch the cache.
        Dim r As New StepflowProfile(_session)

        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@id", DbType.Guid, id))

        Try
            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetActiveFlowProfileDataById", queryParams)
            If Not data Is Nothing Then
                ' Only the first row is read. data.Tables(0) is read without a count check, so a
                ' result with no tables raises an error that the Catch turns into Nothing.
                If data.Tables(0).Rows.Count > 0 Then
                    With data.Tables(0).Rows(0)
                        r.Active = CBool(.Item("IsActive"))
                        r.Description = .Item("Description").ToString
                        r.Id = New Guid(.Item("Id").ToString)
                        r.Name = .Item("Name").ToString
                        r.StepFlowProfileType = .Item("FlowType")

                        ' The count and template columns are optional: each is copied only when
                        ' the result contains it, otherwise the profile keeps whatever
                        ' StepflowProfile sets by default. TemplateFlowId is read only here, not
                        ' by LoadStepFlowProfiles.
                        If data.Tables(0).Columns.Contains("Rejectcount") Then r.RejectCount = .Item("Rejectcount")
                        If data.Tables(0).Columns.Contains("Approvecount") Then r.FinalApproveCount = .Item("Approvecount")
                        If data.Tables(0).Columns.Contains("MinFlowCount") Then r.MinFlowCount = .Item("MinFlowCount")
                        If data.Tables(0).Columns.Contains("FlowTemplateId") Then r.TemplateFlowId = New Guid(.Item("FlowTemplateId").ToString)

                        ' A null groupname becomes an empty string and a null visible flag
                        ' defaults to True, the same as in LoadStepFlowProfiles.
                        If .Item("groupname").Equals(DBNull.Value) Then r.GroupName = String.Empty Else r.GroupName = .Item("groupname").ToString
                        If .Item("visible").Equals(DBNull.Value) Then r.Visible = True Else r.Visible = .Item("visible")

                        ' Getting users info with flow profile
                        r.Users = _session.Flow.GetActiveFlowProfileUsers(id)
                    End With
                    Return r
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Flow.getActiveFlowProfileData():" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the cache from p_GetStepFlowProfilesV2. The list is replaced with an empty one
    ''' before the query, so on any error the cache holds the profiles read so far, possibly none,
    ''' and being non-Nothing is not reloaded by the UseCache path. Profiles built here carry
    ''' UserCount but no Users list and no TemplateFlowId.
    ''' </summary>
    Private Sub LoadStepFlowProfiles()
        _StepFlowProfiles = New List(Of StepflowProfile)

        Try
            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetStepFlowProfilesV2")
            If Not data Is Nothing Then
                If data.Tables.Count > 0 Then
                    For Each dr As DataRow In data.Tables(0).Rows
                        Dim fp As New StepflowProfile(_session)
                        With dr
                            fp.Active = CBool(.Item("IsActive"))
                            fp.Description = .Item("Description").ToString
                            fp.Id = New Guid(.Item("Id").ToString)
                            fp.Name = .Item("Name").ToString
                            ' usercount is required: CInt on a null fails and ends the load at
                            ' this row.
                            fp.UserCount = CInt(.Item("usercount"))
                            fp.StepFlowProfileType = .Item("FlowType")
                            If data.Tables(0).Columns.Contains("Rejectcount") Then fp.RejectCount = .Item("Rejectcount")
                            If data.Tables(0).Columns.Contains("Approvecount") Then fp.FinalApproveCount = .Item("Approvecount")
                            If data.Tables(0).Columns.Contains("MinFlowCount") Then fp.MinFlowCount = .Item("MinFlowCount")
                            If .Item("groupname").Equals(DBNull.Value) Then fp.GroupName = String.Empty Else fp.GroupName = .Item("groupname").ToString
                            If .Item("visible").Equals(DBNull.Value) Then fp.Visible = True Else fp.Visible = .Item("visible")
                            ' Added only after every field is set, so a row that fails partway is
                            ' not added.
                            _StepFlowProfiles.Add(fp)
                        End With
                    Next
                End If
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Flow.LoadStepFlowProfiles():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all user links of the profile in one call; pair it with AddStepFlowProfileUser to
    ''' rewrite the membership.
    ''' </summary>
    Public Sub ClearStepFlowProfileUsers(ByVal StepFlowProfileId As Guid)
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter()
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@StepFlowProfileId"
        spParams(0).Value = StepFlowProfileId

        _session.Invoices.ExecuteSp("p_ClearStepFlowProfileUsers", spParams)
    End Sub

    ''' <summary>
    ''' Links one login to the profile with its FlowIndex, which GetStepFlowProfileUsers and
    ''' GetActiveFlowProfileUsers read back from the flowindex column.
    ''' </summary>
    Public Sub AddStepFlowProfileUser(ByVal StepFlowProfileId As Guid, ByVal UserLogin As String, ByVal FlowIndex As Integer)
        Dim spParams(2) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@StepFlowProfileId"
        spParams(0).Value = StepFlowProfileId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.String
        spParams(1).ParameterName = "@UserLogin"
        spParams(1).Value = UserLogin

        spParams(2) = New SqlParameter
        spParams(2).DbType = DbType.String
        spParams(2).ParameterName = "@FlowIndex"
        spParams(2).Value = FlowIndex

        _session.Invoices.ExecuteSp("p_AddStepFlowProfileUser", spParams)
    End Sub

    ''' <summary>
    ''' Removes one login from the profile; other members and their FlowIndex values are left as
    ''' they are.
    ''' </summary>
    Public Sub DeleteStepFlowProfileUser(ByVal StepFlowProfileId As Guid, ByVal UserLogin As String)
        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@StepFlowProfileId"
        spParams(0).Value = StepFlowProfileId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.String
        spParams(1).ParameterName = "@UserLogin"
        spParams(1).Value = UserLogin

        _session.Invoices.ExecuteSp("p_DeleteStepFlowProfileUser", spParams)
    End Sub

    ''' <summary>
    ''' Returns the profile's members with their FlowIndex, in the order the procedure returns them.
    ''' Logins that GetByLoginOld cannot resolve are dropped silently; disabled users are kept. On
    ''' an error the problem is reported and the users gathered so far are returned.
    ''' </summary>
    Public Function GetStepFlowProfileUsers(ByVal StepFlowProfileId As Guid) As List(Of StepFlowProfileUser)
        Dim r As New List(Of StepFlowProfileUser)

        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@StepFlowProfileId"
            spParams(0).Value = StepFlowProfileId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetStepFlowProfileUsers", spParams)
            If Not data Is Nothing Then
                For Each dr As DataRow In data.Tables(0).Rows
                    Dim u As New StepFlowProfileUser
                    u.FlowIndex = dr("flowindex")
                    Dim user As Entities.User = _session.Users.GetByLoginOld(dr("UserLogin").ToString)
                    If Not user Is Nothing Then
                        u.User = user
                        r.Add(u)
                    End If
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("GetStepFlowProfileUsers():" & ex.Message, ex)
        End Try

        Return r
    End Function

    ''' <summary>
    ''' Works like GetStepFlowProfileUsers but uses p_GetActiveFlowProfileUsers and keeps only
    ''' enabled users; getActiveFlowProfileData uses this list as the profile's Users.
    ''' </summary>
    Public Function GetActiveFlowProfileUsers(ByVal StepFlowProfileId As Guid) As List(Of StepFlowProfileUser)
        Dim r As New List(Of StepFlowProfileUser)

        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@StepFlowProfileId"
            spParams(0).Value = StepFlowProfileId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetActiveFlowProfileUsers", spParams)
            If Not data Is Nothing Then
                For Each dr As DataRow In data.Tables(0).Rows
                    Dim u As New StepFlowProfileUser
                    u.FlowIndex = dr("flowindex")
                    Dim user As Entities.User = _session.Users.GetByLoginOld(dr("UserLogin").ToString)
                    If Not user Is Nothing Then
                        u.User = user
                        ' A disabled user is still resolved but left out of the list.
                        If user.Enabled Then r.Add(u)
                    End If
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("GetActiveFlowProfileUsers():" & ex.Message, ex)
        End Try

        Return r
    End Function

    ''' <summary>
    ''' Looks up the document's active flow profile row and loads the profile fresh with
    ''' getActiveFlowProfileData, so the result includes enabled users, and TemplateFlowId when
    ''' present. A null FlowProfileId means no profile and gives Nothing; the id passed on comes
    ''' from the CurrentFlowId column of the same row. Any error, including a result with no rows,
    ''' gives Nothing without being reported.
    ''' </summary>
    Public Function GetActiveFlowProfile(ByVal documentId As Guid) As StepflowProfile
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@DocumentId"
            spParams(0).Value = documentId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetActiveFlowProfileIdByItemId", spParams)
            If data Is Nothing Then Return Nothing

            With data.Tables(0).Rows(0)
                If .Item("FlowProfileId").Equals(DBNull.Value) Then
                    Return Nothing
                Else
                    Return getActiveFlowProfileData(.Item("CurrentFlowId"))
                End If
            End With
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive membership test with ToLower on both sides; the first match returns True,
    ''' and an empty list gives False.
    ''' </summary>
    Private Function ContainsValue(ByVal stringList As String(), searchValue As String) As Boolean
        For Each s As String In stringList
            If s.ToLower = searchValue.ToLower Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' True only when the country code is not blank, the source currency is among the
    ''' FromCurrencies and the target currency is among the ToCurrencies the API returns for that
    ''' country. Example: FromCurrencies {"EUR"}, ToCurrencies {"USD"}, from "eur" and to "usd"
    ''' gives True; swapping the two gives False. Any exception, such as a failed API call or a
    ''' missing list, gives False.
    ''' </summary>
    Public Function ValidatePaymentAllowCurrency(ByVal countryCode As String, ByVal toCurrency As String, ByVal fromCurrency As String) As Boolean
        Try
            If countryCode.Trim.Length > 0 Then
                Dim allowedCurrencies As AllowedCurrenciesResponse = _session.ApiClient.GetAllowedCurrencies(countryCode)
                If ContainsValue(allowedCurrencies.FromCurrencies, fromCurrency) = True And ContainsValue(allowedCurrencies.ToCurrencies, toCurrency) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Delegated entirely to the API client; nothing is cached or checked locally.
    ''' </summary>
    Public Function ValidatePaymentFlowProfile(ByVal id As Guid) As List(Of ValidationMessage)
        Return _session.ApiClient.ValidatePaymentFlowProfile(id)
    End Function

    ''' <summary>
    ''' Reads the payment flow profile id from the database, then forces a reload of the profile
    ''' cache on every call before looking the id up, so the result reflects profile edits but costs
    ''' a full profile query. No id, no data or any error gives Nothing.
    ''' </summary>
    Public Function GetPaymentFlowProfile() As StepflowProfile
        Try
            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetPaymentFlowProfileId")
            If data Is Nothing Then Return Nothing

            With data.Tables(0).Rows(0)
                If .Item("Id").Equals(DBNull.Value) Then
                    Return Nothing
                Else
                    ' The return value is ignored; the call is made only to refresh
                    ' _StepFlowProfiles.
                    GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload)
                    Return GetStepFlowprofileById(.Item("Id"))
                End If
            End With
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Resolves the document's flow profile id through p_GetFlowProfileIdByItemId and returns the
    ''' matching cached profile, loading the cache if needed. A null id, an id missing from the
    ''' cache, no data or any error gives Nothing.
    ''' </summary>
    Public Function GetStepFlowProfileByItemId(ByVal DocumentId As Guid) As StepflowProfile
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@DocumentId"
            spParams(0).Value = DocumentId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetFlowProfileIdByItemId", spParams)
            If data Is Nothing Then Return Nothing

            With data.Tables(0).Rows(0)
                If .Item("FlowProfileId").Equals(DBNull.Value) Then
                    Return Nothing
                Else
                    Return GetStepFlowprofileById(.Item("FlowProfileId"))
                End If
            End With
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Linear search of the cached list, loading it first when it is Nothing. The result is the
    ''' cached instance itself, so changes made to it are seen by every later lookup until the cache
    ''' is reloaded.
    ''' </summary>
    Public Function GetStepFlowprofileById(ByVal Id As Guid) As StepflowProfile
        If _StepFlowProfiles Is Nothing Then GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload)
        For Each fp As StepflowProfile In _StepFlowProfiles
            If fp.Id.Equals(Id) Then Return fp
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Matches names ignoring case and surrounding spaces and returns the first match; for example
    ''' " Invoices " finds a profile named "invoices".
    ''' </summary>
    Public Function GetStepFlowprofileByName(ByVal Name As String) As StepflowProfile
        If _StepFlowProfiles Is Nothing Then GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload)
        For Each fp As StepflowProfile In _StepFlowProfiles
            If fp.Name.ToLower.Trim = Name.ToLower.Trim Then Return fp
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Starts a flow with the document's own profile and the ready check on.
    ''' </summary>
    Public Function CreateFlow(ByVal DocumentId As Guid) As Boolean
        Return CreateFlow(DocumentId, True)
    End Function

    ''' <summary>
    ''' True whenever the document resolves to a cached profile through GetStepFlowProfileByItemId;
    ''' errors there count as no profile.
    ''' </summary>
    Public Function HasFlowTemplate(documentId As Guid) As Boolean
        Dim flow As StepflowProfile = GetStepFlowProfileByItemId(documentId)
        If flow Is Nothing Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up the document's profile and starts a flow with it. StepFlow, MultiFlow and
    ''' PaymentFlow profiles all go to the same three-argument overload; a profile of any other type
    ''' falls out of the If and the function returns False, the Boolean default, as it does when no
    ''' profile is found.
    ''' </summary>
    Public Function CreateFlow(ByVal DocumentId As Guid, ByVal ReadyCheck As Boolean) As Boolean
        Dim fp As StepflowProfile = GetStepFlowProfileByItemId(DocumentId)
        If Not fp Is Nothing Then
            If fp.StepFlowProfileType = StepFlowProfileType.StepFlow Then
                Return CreateFlow(DocumentId, fp, ReadyCheck)
            ElseIf fp.StepFlowProfileType = StepFlowProfileType.MultiFlow Then
                Return CreateFlow(DocumentId, fp, ReadyCheck)
            ElseIf fp.StepFlowProfileType = StepFlowProfileType.PaymentFlow Then
                Return CreateFlow(DocumentId, fp, ReadyCheck)
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts a flow with a profile the caller chooses, with the ready check on.
    ''' </summary>
    Public Function CreateFlow(ByVal DocumentId As Guid, ByVal Profile As StepflowProfile) As Boolean
        Return CreateFlow(DocumentId, Profile, True)
    End Function

    ''' <summary>
    ''' Delegates using only the profile's Id.
    ''' </summary>
    Public Function FlowProfileIsValid(ByVal documentId As Guid, ByRef flowProfile As StepflowProfile) As Boolean
        Return FlowProfileIsValid(documentId, flowProfile.Id)
    End Function

    ''' <summary>
    ''' Asks p_Flow_FlowProfileValid whether the profile is valid; only the profile id is sent.
    ''' Result "1" gives True; no data, no tables or any other Result gives False, and on an error
    ''' the problem is reported and the function ends without a Return, yielding False.
    ''' </summary>
    Public Function FlowProfileIsValid(ByVal documentId As Guid, ByVal profileId As Guid) As Boolean
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter()
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@FlowProfileId"
            spParams(0).Value = profileId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_Flow_FlowProfileValid", spParams)
            If data Is Nothing Then Return False
            If data.Tables.Count = 0 Then Return False

            With data.Tables(0).Rows(0)
                If .Item("Result").ToString = "1" Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            _session.Exceptions.Report("flow.FlowProfileIsValid():" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Guards, in order: a profile must be given; with ReadyCheck the document id must not be
    ''' empty; the profile must be active; and the document must not already be in a flow. The flow
    ''' itself is created by the API, and success means only that it returned a FlowProfile.
    ''' DocumentIsInFlow rethrows its errors, so a database failure surfaces here as an exception
    ''' rather than False.
    ''' </summary>
    Public Function CreateFlow(ByVal DocumentId As Guid, ByVal Profile As StepflowProfile, ByRef ReadyCheck As Boolean) As Boolean
        If Profile Is Nothing Then Return False
        ' With ReadyCheck False an empty document id goes on to the remaining checks and the API.
        If ReadyCheck = True Then If DocumentId.Equals(Guid.Empty) Then Return False
        If Not Profile.Active Then Return False
        If DocumentIsInFlow(DocumentId) Then Return False

        Dim f As FlowProfile = _session.ApiClient.CreateFlow(DocumentId, Profile.Id)
        If f Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Lets code outside the class raise onItemFlowStatusChanged without touching the database.
    ''' </summary>
    Public Sub RaiseEventItemFlowStatusChanged(ByVal documentId As Guid, ByVal status As FlowStatus)
        RaiseEvent onItemFlowStatusChanged(documentId, status)
    End Sub

    ''' <summary>
    ''' Returns the userlogin of the first row from p_StepFlow_GetFirstApprover for the profile and
    ''' document, or an empty string when there is no row or the query fails.
    ''' </summary>
    Public Function GetFirstApprover(ByVal StepFlowProfileId As Guid, ByVal DocumentId As Guid) As String
        Try
            Dim queryParams As New List(Of QueryParameter)
            queryParams.Add(New QueryParameter("@profile", DbType.Guid, StepFlowProfileId))
            queryParams.Add(New QueryParameter("@docid", DbType.Guid, DocumentId))

            Using dr As New DataResult("p_StepFlow_GetFirstApprover", queryParams, QueryDestination.Local, _session)
                If dr.RowCount > 0 Then
                    Return dr.FirstRow("userlogin").ToString
                Else
                    Return String.Empty
                End If
            End Using
        Catch ex As Exception
            _session.Exceptions.Report("GetFirstApprover():" & ex.Message, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' True only when p_IsDocumentReadyForFlow returns Result "1". No data gives False; an error is
    ''' reported and the function ends without a Return, so it also yields False.
    ''' </summary>
    Public Function IsDocumentReadyForNewFlow(ByVal DocumentId As Guid) As Boolean
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter()
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@DocumentId"
            spParams(0).Value = DocumentId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_IsDocumentReadyForFlow", spParams)
            If data Is Nothing Then Return False

            With data.Tables(0).Rows(0)
                If .Item("Result").ToString = "1" Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            _session.Exceptions.Report("flow.IsDocumentReadyForNewFlow():" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same effect as ClearStepFlowProfileCache.
    ''' </summary>
    Public Sub ClearCache()
        _StepFlowProfiles = Nothing
    End Sub

    '''<summary>Set Flow status</summary>
    Public Sub SetFlowStatus(ByVal FlowId As Guid, Status As FlowStatus, ByVal noAutoExport As Boolean)
        ' The document is the flow's own, read from the flow record, so an auto export after
        ' FlowAccepted marks that document ready.
        SetFlowStatus(New Entities.FlowData(_session, FlowId).DocumentId, FlowId, Status, noAutoExport)
    End Sub

    ''' <summary>
    ''' Anyways as it seems that 'document' will always be available here,
    ''' this method should be always woked overloaded with document Guid passed
    ''' to perform auto export of successfully accepted documents.
    ''' </summary>
    ''' <param name="document">The document Guid to perform auto export on</param>
    ''' <param name="FlowId">The flow Id to set status of</param>
    ''' <param name="Status">Flow status as FlowStatus</param>
    Public Sub SetFlowStatus(ByVal document As Guid, ByVal FlowId As Guid, Status As FlowStatus, ByVal noAutoExport As Boolean)
        ' Auto export after FlowAccepted runs only when noAutoExport is False and the
        ' AutoExportOnFlowAccepted key is exactly "1". NotSet and any status not listed do
        ' nothing.
        Select Case Status
            Case FlowStatus.NotSet
                ' Do nothig
            Case FlowStatus.PaymentScheduled
                ' The requested status is passed to CloseFlow as the flow's result.
                CloseFlow(FlowId, Status)

            Case FlowStatus.FlowAccepted
                CloseFlow(FlowId, Status)
                If Not noAutoExport AndAlso SharedSession.Session.Configuration.GetKeyValue("AutoExportOnFlowAccepted") = "1" Then
                    MarkReadyForExport(document)
                End If

            ' Declined flows are closed with that result and never lead to export.
            Case FlowStatus.FlowDeclined
                CloseFlow(FlowId, FlowStatus.FlowDeclined)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the raw result of p_GetActiveFlows; the two Graph methods below do the same for
    ''' their procedures, and none of them shape the data.
    ''' </summary>
    Public Function GetActiveFlowsAsDataset() As DataSet
        Return _session.Invoices.ExecuteSp("p_GetActiveFlows")
    End Function

    Public Function Graph_FutureDue() As DataSet
        Return _session.Invoices.ExecuteSp("p_Graph_FutureDue")
    End Function

    Public Function Graph_HistoryDue() As DataSet
        Return _session.Invoices.ExecuteSp("p_Graph_HistoryDue")
    End Function

    ''' <summary>
    ''' Returns the p_GetStatusFlowItem result for one flow without checking it.
    ''' </summary>
    Public Function GetStatusFlowItem(ByVal FlowId As Guid) As DataSet
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter()
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@flowId"
        spParams(0).Value = FlowId

        Return _session.Invoices.ExecuteSp("p_GetStatusFlowItem", spParams)
    End Function

    ''' <summary>
    ''' Returns the FlowId of the first row from p_GetLastFlowByItemId, or Guid.Empty when there is
    ''' no data, table or row. On an error it reports and ends without a Return, which for a Guid
    ''' function yields Guid.Empty, so a caller cannot tell a failure from no flow.
    ''' </summary>
    Public Function GetLastFlowByItemId(ByVal ItemId As Guid) As Guid
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter()
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = ItemId

        Try
            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetLastFlowByItemId", spParams)
            If data Is Nothing Then Return Guid.Empty
            If data.Tables.Count = 0 Then Return Guid.Empty
            If data.Tables(0).Rows.Count = 0 Then Return Guid.Empty

            With data.Tables(0).Rows(0)
                ' The column value is converted implicitly to Guid; a null here raises an error
                ' that lands in the Catch.
                Return .Item("FlowId")
            End With
        Catch ex As Exception
            _session.Exceptions.Report("Flow.GetLastFlowByItemId(Id=" & ItemId.ToString & "):" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Raw p_GetFlowRepliesV2 result for the flow, unchecked.
    ''' </summary>
    Public Function GetFlowReplies(ByVal FlowId As Guid) As DataSet
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@FlowId"
        spParams(0).Value = FlowId

        Return _session.Invoices.ExecuteSp("p_GetFlowRepliesV2", spParams)
    End Function

    ''' <summary>
    ''' Raw p_GetItemOwners result for the document, unchecked.
    ''' </summary>
    Public Function GetItemOwners(ByVal ItemId As Guid) As DataSet
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = ItemId

        Return _session.Invoices.ExecuteSp("p_GetItemOwners", spParams)
    End Function

    '''<summary>Set document status and close flow if needed</summary>
    Public Sub SetItemFlowStatus(ByVal DocumentId As Guid, ByVal Status As FlowStatus)
        ' Raises onItemFlowStatusChanged by default.
        SetItemFlowStatus(DocumentId, Status, True)
    End Sub

    ''' <summary>
    ''' Sets a document to one of the seven statuses listed in the Case. Before storing the status
    ''' it closes the document's open flow, if any, always with the result FlowCancelled whatever
    ''' status is being set; then p_SetItemFlowStatusV2 stores the status and the event is raised
    ''' when asked. Any other status throws and points the caller to SetFlowStatus. Example:
    ''' ExportReady on a document in flow F closes F as FlowCancelled and then stores ExportReady.
    ''' </summary>
    Public Sub SetItemFlowStatus(ByVal DocumentId As Guid, ByVal Status As FlowStatus, ByVal RaiseFlowStatusChanged As Boolean)
        Select Case Status
            Case FlowStatus.ExportReady, FlowStatus.Archived, FlowStatus.Exported, FlowStatus.FlowCancelled, FlowStatus.NotInFlow, FlowStatus.Deleted, FlowStatus.Paid
                Dim flowId As Guid = GetFlowIdByItemId(DocumentId)
                ' GetFlowIdByItemId has no error handling, so a failed lookup throws before the
                ' status is written.
                If Not flowId.Equals(Guid.Empty) Then CloseFlow(flowId, FlowStatus.FlowCancelled)

                Dim spParams(1) As SqlParameter
                spParams(0) = New SqlParameter()
                spParams(0).DbType = DbType.Guid
                spParams(0).ParameterName = "@ItemId"
                spParams(0).Value = DocumentId

                spParams(1) = New SqlParameter()
                spParams(1).DbType = DbType.Int16
                spParams(1).ParameterName = "@Status"
                spParams(1).Value = CInt(Status)

                _session.Invoices.ExecuteSp("p_SetItemFlowStatusV2", spParams)

                If RaiseFlowStatusChanged Then
                    RaiseEvent onItemFlowStatusChanged(DocumentId, Status)
                End If
            Case Else
                Throw New Exception("You cannot set " & Status.ToString & " manually, Use SetFlowStatus instead")
        End Select
    End Sub

    ''' <summary>
    ''' Stores one of the eight payment statuses listed, FlowAccepted included, with the same
    ''' procedure as SetItemFlowStatus but without closing any flow and without raising
    ''' onItemFlowStatusChanged. Any other status throws.
    ''' </summary>
    Public Sub SetItemPaymentFlowStatus(ByVal DocumentId As Guid, ByVal Status As FlowStatus)
        Select Case Status
            Case FlowStatus.PaymentApproved, FlowStatus.PaymentPending, FlowStatus.PaymentScheduled, FlowStatus.FlowAccepted, _
                 FlowStatus.PaymentAwaitingCustomerPayment, FlowStatus.PaymentAwaitingTransfer, FlowStatus.PaymentTradeReverted, FlowStatus.PaymentCompleted
                Dim spParams(1) As SqlParameter
                spParams(0) = New SqlParameter()
                spParams(0).DbType = DbType.Guid
                spParams(0).ParameterName = "@ItemId"
                spParams(0).Value = DocumentId

                spParams(1) = New SqlParameter()
                spParams(1).DbType = DbType.Int16
                spParams(1).ParameterName = "@Status"
                spParams(1).Value = CInt(Status)

                _session.Invoices.ExecuteSp("p_SetItemFlowStatusV2", spParams)
            Case Else
                Throw New Exception("You cannot set " & Status.ToString & " manually, Use SetItemFlowStatus instead")
        End Select
    End Sub

    ''' <summary>
    ''' CBool of the first row's Result; any failure, including no data or no rows, gives False
    ''' without a report.
    ''' </summary>
    Public Function IsDocumentReadyForExport(ByVal ItemId As Guid) As Boolean
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter()
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@ItemId"
            spParams(0).Value = ItemId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_IsDocumentReadyForExport", spParams)
            Return CBool(data.Tables(0).Rows(0).Item("Result"))
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub AddDocumentOwner(ByVal UserLogin As String, ByVal DocumentId As Guid)
        AddDocumentOwner(UserLogin, DocumentId, True)
    End Sub

    ''' <summary>
    ''' Records the document in the user's archive through p_Documents_AddToArchive; the DataResult
    ''' is only created and disposed, and no result is read.
    ''' </summary>
    Public Sub AddToArchive(ByVal documentId As Guid, ByVal userLogin As String)
        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@Userlogin", DbType.String, userLogin))
        queryParams.Add(New QueryParameter("@DocumentId", DbType.Guid, documentId))

        Using dr As New DataResult("p_Documents_AddToArchive", queryParams, QueryDestination.Local, _session)
        End Using
    End Sub

    ''' <summary>
    ''' Adds UserLogin as an owner of the document through p_adddocumentowner, then logs
    ''' AssignedToUser with the new owner's login as the message and the current user as author.
    ''' </summary>
    Private Sub AddDocumentOwner(ByVal UserLogin As String, ByVal DocumentId As Guid, ByVal checkOutOffOffice As Boolean)
        Dim sendedTo As String = String.Empty

        If checkOutOffOffice Then
            Dim outOfOfficeUser As String = ""
            If outOfOfficeUser.Trim.Length > 0 AndAlso Not (outOfOfficeUser.ToUpper.Trim = UserLogin.ToUpper.Trim) Then
                ' Target user is "Out of office" temporary
                ' move document to temporary out of office user
                AddToArchive(DocumentId, UserLogin)
                AddHistoryEvent(DocumentId, HistoryEvent.UserOutOfOffice, "", UserLogin)

                sendedTo = UserLogin
                UserLogin = outOfOfficeUser
            End If
        End If

        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = DocumentId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.String
        spParams(1).ParameterName = "@UserLogin"
        spParams(1).Value = UserLogin

        _session.Invoices.ExecuteSp("p_adddocumentowner", spParams)

        If sendedTo <> String.Empty Then
            AddHistoryEvent(DocumentId, HistoryEvent.AssignedToUser, UserLogin, _session.Users.CurrentUser.UserLogin)
        Else
            AddHistoryEvent(DocumentId, HistoryEvent.AssignedToUser, UserLogin, _session.Users.CurrentUser.UserLogin)
        End If
    End Sub

    ''' <summary>
    ''' Defaults checkOutOffOffice to True.
    ''' </summary>
    Public Sub FlowTo(ByVal UserLogin As String, ByVal documentid As Guid, ByVal Mode As FlowToUserMethod)
        FlowTo(UserLogin, documentid, Mode, True)
    End Sub

    ''' <summary>
    ''' Changes ownership according to Mode: OnlyOneOwner clears all owners and adds UserLogin as
    ''' the only one, Add keeps the existing owners, and RemoveMe takes the current user off before
    ''' adding UserLogin. Each path ends in AddDocumentOwner, which logs AssignedToUser. A Mode not
    ''' listed does nothing.
    ''' </summary>
    Public Sub FlowTo(ByVal UserLogin As String, ByVal documentid As Guid, ByVal Mode As FlowToUserMethod, ByVal checkOutOffOffice As Boolean)
        Select Case Mode
            Case FlowToUserMethod.OnlyOneOwner 'Заменяет пользователя
                ClearOwners(documentid)
                AddDocumentOwner(UserLogin, documentid, checkOutOffOffice)
            Case FlowToUserMethod.Add  'Добавляет пользователя 
                AddDocumentOwner(UserLogin, documentid, checkOutOffOffice)
            Case FlowToUserMethod.RemoveMe  'Заменяет  пользователя 
                ' Removal runs before the add, so when UserLogin is the current user that user
                ' ends up as an owner again.
                RemoveDocumentOwner(_session.Users.CurrentUser.UserLogin, documentid)
                AddDocumentOwner(UserLogin, documentid, checkOutOffOffice)
        End Select
    End Sub

    ''' <summary>
    ''' Removes one user, by user id rather than login, from a running flow's user list.
    ''' </summary>
    Public Sub RemoveUserFromActiveFlow(ByVal activeFlowId As Guid, ByVal userId As Guid)
        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter()
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@FlowId"
        spParams(0).Value = activeFlowId

        spParams(1) = New SqlParameter()
        spParams(1).DbType = DbType.Guid
        spParams(1).ParameterName = "@UserId"
        spParams(1).Value = userId

        _session.Invoices.ExecuteSp("p_ActiveFlowUser_Remove", spParams)
    End Sub

    ''' <summary>
    ''' Adds a user by id to a running flow at the given index; the index is sent as Int32 and not
    ''' checked here.
    ''' </summary>
    Public Sub AddUserToActiveFlow(ByVal activeFlowId As Guid, ByVal userId As Guid, ByVal index As Integer)
        Dim spParams(2) As SqlParameter
        spParams(0) = New SqlParameter()
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@FlowId"
        spParams(0).Value = activeFlowId

        spParams(1) = New SqlParameter()
        spParams(1).DbType = DbType.Guid
        spParams(1).ParameterName = "@UserId"
        spParams(1).Value = userId

        spParams(2) = New SqlParameter()
        spParams(2).DbType = DbType.Int32
        spParams(2).ParameterName = "@Index"
        spParams(2).Value = index

        _session.Invoices.ExecuteSp("p_ActiveFlowUser_Add", spParams)
    End Sub

    ''' <summary>
    ''' Removes one login from the document's owners; other owners stay.
    ''' </summary>
    Public Sub RemoveDocumentOwner(ByVal Userlogin As String, ByVal DocumentId As Guid)
        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = DocumentId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.String
        spParams(1).ParameterName = "@UserLogin"
        spParams(1).Value = Userlogin

        _session.Invoices.ExecuteSp("p_RemoveDocumentOwner", spParams)
    End Sub

    ''' <summary>
    ''' Removes every owner of the document; FlowTo with OnlyOneOwner follows it with a single add.
    ''' </summary>
    Public Sub ClearOwners(ByVal DocumentId As Guid)
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = DocumentId

        _session.Invoices.ExecuteSp("p_ClearOwners", spParams)
    End Sub

    ''' <summary>
    ''' Closes the flow in the database with the given status as its result, sent as an integer.
    ''' SetFlowStatus, SetItemFlowStatus and FinalApprove all end flows through this method.
    ''' </summary>
    Public Sub CloseFlow(ByVal FlowId As Guid, ByVal Result As FlowStatus)
        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@FlowId"
        spParams(0).Value = FlowId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.Int32
        spParams(1).ParameterName = "@Result"
        spParams(1).Value = CInt(Result)

        _session.Invoices.ExecuteSp("p_CloseFlowV2", spParams)
    End Sub

    ''' <summary>
    ''' Cancelling is done entirely by the API for the document; no local cache or event is touched.
    ''' </summary>
    Public Sub CancelFlow(ByVal documentId As Guid)
        _session.ApiClient.CancelFlow(documentId)
    End Sub

    ''' <summary>
    ''' Maps each FlowProfileId row for the creditor to the cached profile through the session's
    ''' Flow object. Ids missing from the cache add Nothing entries, so callers must allow for
    ''' Nothing in the list. Errors are swallowed and the entries gathered so far are returned.
    ''' </summary>
    Public Function GetCreditorHistoryFlowProfiles(ByVal CreditorName As String) As List(Of StepflowProfile)
        Dim sp As New List(Of StepflowProfile)

        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.String
            spParams(0).ParameterName = "@CreditorName"
            spParams(0).Value = CreditorName

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetCreditorHistoryFlowProfiles", spParams)
            If data Is Nothing Then Return sp
            For Each dr As DataRow In data.Tables(0).Rows
                sp.Add(_session.Flow.GetStepFlowprofileById(dr("FlowProfileId")))
            Next

            Return sp
        Catch ex As Exception
            Return sp
        End Try
    End Function

    ''' <summary>
    ''' Returns p_gethistoryV2 for the document; unlike most readers here, errors are rethrown
    ''' wrapped, with the method name in front of the message.
    ''' </summary>
    Public Function GetHistory(ByVal DocumentId As Guid) As DataSet
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@DocumentId"
            spParams(0).Value = DocumentId

            Return _session.Invoices.ExecuteSp("p_gethistoryV2", spParams)
        Catch ex As Exception
            Throw New Exception("Syveza.Flow.GetHistory():" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Declines through the API only when the DECLINE permission allows Execute; otherwise the call
    ''' does nothing and says nothing.
    ''' </summary>
    Public Sub DeclineDocument(ByVal documentId As Guid)
        If _session.AccessControl.SecurityContextPermissions("DECLINE").Execute Then
            _session.ApiClient.DeclineDocument(documentId)
        End If
    End Sub

    ''' <summary>
    ''' Approves with auto export allowed.
    ''' </summary>
    Public Function ApproveDocument(ByVal documentId As Guid) As FlowStatus
        Return ApproveDocument(documentId, False)
    End Function

    Public Function ApproveDocument(ByVal documentId As Guid, ByVal noAutoExport As Boolean) As FlowStatus

        Dim newFlowStatus As FlowStatus = FlowStatus.InFlow

        ' Without the ACCEPT permission the document is left alone and InFlow is returned;
        ' otherwise the API performs the approval and its reported new status is returned.
        If _session.AccessControl.SecurityContextPermissions("ACCEPT").Execute() = False Then
            Return FlowStatus.InFlow
        Else
            Dim flowId As Guid = GetFlowIdByItemId(documentId)
            Dim result As FlowStatusInfo = _session.ApiClient.ApproveDocument(documentId, noAutoExport)
            Return result.NewStatus
        End If

    End Function

    ''' <summary>
    ''' Returns the profiles-with-users result, or an empty DataSet in place of Nothing, so callers
    ''' can read Tables without a null check.
    ''' </summary>
    Public Function GetFlowprofilesWithUsers() As DataSet
        Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetStepFlowProfileAndUsers")
        If data Is Nothing Then Return New DataSet
        Return data
    End Function

    ''' <summary>
    ''' Profiles found for the login by p_GetStepFlowProfileByUserLogin, with an empty DataSet in
    ''' place of Nothing.
    ''' </summary>
    Public Function getFlowsByUser(ByVal userLogin As String) As DataSet
        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@userLogin", DbType.String, userLogin))

        Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetStepFlowProfileByUserLogin", queryParams)
        If data Is Nothing Then Return New DataSet
        Return data
    End Function

    ''' <summary>
    ''' Same as getFlowsByUser but through the _V2 procedure.
    ''' </summary>
    Public Function getFlowsByUser_V2(ByVal userLogin As String) As DataSet
        Dim queryParams As New List(Of QueryParameter)
        queryParams.Add(New QueryParameter("@userLogin", DbType.String, userLogin))

        Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetStepFlowProfileByUserLogin_V2", queryParams)
        If data Is Nothing Then Return New DataSet
        Return data
    End Function

    ''' <summary>
    ''' Runs p_Flow_UpdateToVersion2 for the flow. Returns True on success; on failure it reports
    ''' the error and rethrows, so it never returns False.
    ''' </summary>
    Public Function UpdateFlowToVersion(ByVal flowId As Guid) As Boolean
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@Id"
            spParams(0).Value = flowId

            _session.Invoices.ExecuteSp("p_Flow_UpdateToVersion2", spParams)
            Return True
        Catch ex As Exception
            _session.Exceptions.Report("Flow.UpdateFlowToVersion(Id = " & flowId.ToString & "):" & ex.Message, ex)
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads Result from p_IsDocumentInFlow. No tables gives False, and a table without rows falls
    ''' through to the Boolean default, also False. Errors are reported and rethrown, so CreateFlow,
    ''' which calls this, can throw.
    ''' </summary>
    Public Function DocumentIsInFlow(ByVal ItemId As Guid) As Boolean
        Try
            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.Guid
            spParams(0).ParameterName = "@ItemId"
            spParams(0).Value = ItemId

            Dim data As DataSet = _session.Invoices.ExecuteSp("p_IsDocumentInFlow", spParams)
            If data.Tables.Count > 0 Then
                If data.Tables(0).Rows.Count > 0 Then
                    Return CBool(data.Tables(0).Rows(0).Item("Result"))
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Flow.DocumentIsInFlow(Id = " & ItemId.ToString & "):" & ex.Message, ex)
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the document's current FlowId, or Guid.Empty when there is no data or the column is
    ''' null. There is no Try, so a result with no rows throws to the caller.
    ''' </summary>
    Public Function GetFlowIdByItemId(ByVal ItemId As Guid) As Guid
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@ItemId"
        spParams(0).Value = ItemId

        Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetFlowIdByItemId", spParams)
        If data Is Nothing Then Return Guid.Empty

        With data.Tables(0).Rows(0)
            If .Item("FlowId").Equals(DBNull.Value) Then
                Return Guid.Empty
            Else
                Return .Item("FlowId")
            End If
        End With
    End Function

    ''' <summary>
    ''' Links a creditor to a flow profile in the database.
    ''' </summary>
    Public Sub SetCreditorFlowProfile(ByVal CreditorId As Guid, ByVal FlowProfileId As Guid)
        Dim spParams(1) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Guid
        spParams(0).ParameterName = "@CreditorId"
        spParams(0).Value = CreditorId

        spParams(1) = New SqlParameter
        spParams(1).DbType = DbType.Guid
        spParams(1).ParameterName = "@FlowprofileId"
        spParams(1).Value = FlowProfileId

        _session.Invoices.ExecuteSp("p_SetCreditorFlowProfile", spParams)
    End Sub

    ''' <summary>
    ''' Resets the item by its integer DocId, not by the Guid the other members use.
    ''' </summary>
    Public Sub ResetItem(ByVal DocId As Integer)
        Dim spParams(0) As SqlParameter
        spParams(0) = New SqlParameter
        spParams(0).DbType = DbType.Int32
        spParams(0).ParameterName = "@DocId"
        spParams(0).Value = DocId

        _session.Invoices.ExecuteSp("p_ResetItem", spParams)
    End Sub

    ''' <summary>
    ''' Writes a history entry through p_AddTransferLog with the event's integer code. Failures are
    ''' reported, not thrown, so callers such as MarkReadyForExport and MoveOwnerDocumentsToUser
    ''' carry on even when logging fails.
    ''' </summary>
    Public Sub AddHistoryEvent(ByVal DocumentId As Guid, ByVal EventType As HistoryEvent, ByVal Message As String, ByVal Username As String)
        Try
            Dim queryParams As New List(Of QueryParameter)
            queryParams.Add(New QueryParameter("@documentId", DbType.Guid, DocumentId))
            queryParams.Add(New QueryParameter("@EventId", DbType.Int32, CInt(EventType)))
            queryParams.Add(New QueryParameter("@username", DbType.String, Username))
            queryParams.Add(New QueryParameter("@message", DbType.String, Message))

            _session.Invoices.ExecuteSp("p_AddTransferLog", queryParams)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Flow.AddHistoryEvent():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the current user's login as the author.
    ''' </summary>
    Public Sub AddHistoryEvent(ByVal DocumentId As Guid, ByVal EventType As HistoryEvent, ByVal Message As String)
        AddHistoryEvent(DocumentId, EventType, Message, _session.Users.CurrentUser.UserLogin)
    End Sub

    '''<summary>Approves current flow (finishes flow)</summary>
    Public Sub FinalApprove(ByVal DocumentId As Guid)
        ' The document's flow profile is looked up; the flow closed is the document's own flow.
        Dim profile As StepflowProfile = _session.Flow.GetStepFlowProfileByItemId(DocumentId)
        ' Closes with FlowAccepted; unlike SetFlowStatus there is no noAutoExport switch, so
        ' export depends on the configuration key alone.
        CloseFlow(GetFlowIdByItemId(DocumentId), FlowStatus.FlowAccepted)
        ' Only the exact value "1" triggers export, read from the shared session's configuration.
        If SharedSession.Session.Configuration.GetKeyValue("AutoExportOnFlowAccepted") = "1" Then MarkReadyForExport(DocumentId)
    End Sub

    ''' <summary>
    ''' Raises onFlowProfilesEdited for listeners; saving or deleting a profile does not raise it,
    ''' so callers raise it through here.
    ''' </summary>
    Public Sub FireonFlowProfilesEdited()
        RaiseEvent onFlowProfilesEdited()
    End Sub

    ''' <summary>
    ''' Logs an admin change only when the string forms of PreState and PostState differ. The
    ''' null-conditional ToString turns Nothing into Nothing, and VB string = treats Nothing as
    ''' empty, so Nothing against "" counts as unchanged and is not logged, and 5 against "5" also
    ''' match. The current user's login and id are stored as the author; failures are reported, not
    ''' thrown.
    ''' </summary>
    Public Sub AddAdminLogItem(EventType As AdminLogEventType, ActionType As AdminLogActionType, PreState As Object, PostState As Object, EntityName As String, Optional Context As String = Nothing, Optional ContextIdentifier As String = Nothing)
        Try
            If Not PreState?.ToString() = PostState?.ToString() Then
#If DEBUG Then
                ' Debug builds only: the values are written to the debug output before the
                ' database write.
                Dim post As String = String.Format("Adding AddAdminLogItem: {0}, {1}, {2}, {3}, {4}, {5}, {6} , {7}", EventType.ToString(), ActionType.ToString(), PreState?.ToString(), PostState?.ToString(), Context?.ToString, ContextIdentifier?.ToString, _session.Users.CurrentUser.Id.ToString(), EntityName.ToString)
                Debug.WriteLine(post)
#End If

                Dim queryParams As New List(Of QueryParameter)
                queryParams.Add(New QueryParameter("@ActionType", DbType.Int32, CInt(ActionType)))
                queryParams.Add(New QueryParameter("@EventType", DbType.Int32, CInt(EventType)))
                queryParams.Add(New QueryParameter("@AlteredByUsername", DbType.String, _session.Users.CurrentUser.UserLogin))
                queryParams.Add(New QueryParameter("@AlteredByUserId", DbType.Guid, _session.Users.CurrentUser.Id))
                queryParams.Add(New QueryParameter("@PreState", DbType.String, PreState?.ToString()))
                queryParams.Add(New QueryParameter("@PostState", DbType.String, PostState?.ToString()))
                queryParams.Add(New QueryParameter("@EntityName", DbType.String, EntityName))
                queryParams.Add(New QueryParameter("@Context", DbType.String, Context))
                queryParams.Add(New QueryParameter("@ContextIdentifier", DbType.String, ContextIdentifier))

                _session.Invoices.ExecuteSp("p_AddAdminLog", queryParams)
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Flow.AddAdminLogItem():" & ex.Message, ex)
        End Try
    End Sub
End Class
