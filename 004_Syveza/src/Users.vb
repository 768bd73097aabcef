Imports System.Data.SqlClient
Imports Syveza.Entities
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Interface

Public Class Users
    ''' <summary>
    ''' User chosen through CurrentUser_Old. It is kept apart from _CurrentUser, which holds the
    ''' API's CompanyUser.
    ''' </summary>
    Private _CurrentUser_old As User
    Private _CurrentUser As DTO.CompanyUser
    ''' <summary>
    ''' Cache of all users, filled by LoadItems. Nothing means not loaded yet.
    ''' </summary>
    Private _Items As List(Of User)
    Private _Password As String = String.Empty
    ''' <summary>
    ''' Id-to-User index built by LoadItems. GetById reads only this table.
    ''' </summary>
    Private _IdList As New Hashtable
    ''' <summary>
    ''' Index from lower-cased login to User, so login lookups ignore case.
    ''' </summary>
    Private _loginList As New Hashtable
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Function Items() As List(Of User)
        If _Items Is Nothing Then LoadItems()
        Return _Items
    End Function
    ''' <summary>
    ''' Empties all three caches and sets _Items to Nothing, so the next Items, GetById or Add call
    ''' reloads from the database.
    ''' </summary>
    Public Sub ClearCache()
        _IdList.Clear()
        _loginList.Clear()
        If _Items IsNot Nothing Then
            _Items.Clear()
            _Items = Nothing
        End If
    End Sub
    Public Function LoginExists(ByVal login As String) As Boolean
        ' An empty cache also forces a reload, so a database with no users is queried again on
        ' each call.
        If _Items Is Nothing Or Items.Count = 0 Then LoadItems()
        If _loginList.ContainsKey(login.ToLower) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' True only when the session's current global user has the fixed Guid below. Without a current
    ''' user it returns False.
    ''' </summary>
    Public Function IsJalnera() As Boolean
        If _session.GlobalUsers.Current IsNot Nothing Then
            If _session.GlobalUsers.Current.Id = New Guid("02231447-da94-42c5-aa0e-1806a82f24b1") Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs p_User_CheckLogin against the database chosen by Serial, passing the username and MD5
    ''' of the password to Database.ExecuteSp. It returns True only when the first row's Result
    ''' column reads "1". A missing table or row, or any other exception, gives False.
    ''' </summary>
    Public Function CheckRemoteLogin(ByVal Serial As String, ByVal Username As String, ByVal Password As String) As Boolean
        Try

            Dim sqlparams(1) As SqlParameter
            sqlparams(0) = New SqlParameter
            sqlparams(0).DbType = DbType.String
            sqlparams(0).ParameterName = "@Username"
            sqlparams(0).Value = Username
            sqlparams(1) = New SqlParameter
            sqlparams(1).DbType = DbType.String
            sqlparams(1).ParameterName = "@Password"
            sqlparams(1).Value = Password

            Dim db As New Database(_session)
            Dim ds As DataSet = db.ExecuteSp(Serial, Username, _session.Crypto.MD5(Password), "p_User_CheckLogin", sqlparams)
            If ds.Tables(0).Rows(0)("Result").ToString = "1" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stores the MD5 of NewPassword for the user without checking the old password. It returns
    ''' False only if ExecuteSQL throws.
    ''' </summary>
    Public Function ChangeUserPassword(ByRef User As User, ByVal NewPassword As String) As Boolean
        Try
            Dim NewCryptedPassword As String = _session.Crypto.MD5(NewPassword)
            Dim strSql As String = "UPDATE Usernames set password='" & NewCryptedPassword & "' where id='" & User.Id.ToString & "'"

            _session.Invoices.ExecuteSQL(strSql)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ChangePassword(ByRef User As User, ByVal NewPassword As String, ByVal OldPassword As String) As Boolean
        ' The old password is checked against the current database's serial number first. A wrong
        ' password returns False and nothing is written.
        If Not CheckRemoteLogin(_session.Invoices.CurrentDatabase.Serialnumber, User.login, OldPassword) Then Return False
        Dim NewCryptedPassword As String = _session.Crypto.MD5(NewPassword)
        Dim strSql As String = "UPDATE Usernames set password='" & NewCryptedPassword & "' where id='" & User.Id.ToString & "'"

        ' Unlike ChangeUserPassword, this has no Try block, so a failing update throws to the
        ' caller.
        _session.Invoices.ExecuteSQL(strSql)

        Return True
    End Function
    ''' <summary>
    ''' Inserts a new user, subject to the licence limit, then always saves the item's fields. A
    ''' known item is therefore only updated. Any error, including the limit exception, is reported
    ''' and not rethrown.
    ''' </summary>
    Public Sub Add(ByVal item As User)
        Try
            If _Items Is Nothing Then LoadItems()

            ' Limit the number of users to the number licensed
            If _Items.Count >= _session.Configuration.MaxUsers Then
                Throw New Exception("Maximum users created - your license permits: " & _session.Configuration.MaxUsers.ToString & " users. Contact www.vendor.example to purchase more licenses")
            End If

            If Not _Items.Contains(item) Then
                Dim sqlparams(0) As SqlParameter

                sqlparams(0) = New SqlParameter
                sqlparams(0).DbType = DbType.String
                sqlparams(0).ParameterName = "@Login"
                sqlparams(0).Value = item.login.Trim()

                ' p_Users_add receives only the trimmed login. save below then writes the
                ' remaining fields by Id.
                _session.Invoices.ExecuteSp("p_Users_add", sqlparams)
                _Items.Add(item)
                ' _IdList is not updated here, so GetById finds this user only after the cache is
                ' rebuilt.
                _loginList(item.login.Trim().ToLower) = item
            End If
            save(item)
        Catch ex As Exception
            _session.Exceptions.Report("Users.Add():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the cached Id index, loading it on first use. An unknown id returns Nothing.
    ''' </summary>
    Public Function GetById(ByVal Id As Guid) As User
        If _Items Is Nothing Then LoadItems()

        If _IdList.ContainsKey(Id) Then
            Return DirectCast(_IdList.Item(Id), User)
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the owner's items from p_Items_Get_ByOwner, or Nothing if the call throws.
    ''' </summary>
    Public Function GetDocumentsByOwner(ByVal UserId As Guid) As DataSet
        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@UserId", DbType.Guid, UserId))
            Return _session.Invoices.ExecuteSp("p_Items_Get_ByOwner", Params)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds all caches from p_users_get8, mapping each row to a User. Any exception is reported
    ''' with CurrentCol and stops the load. The rows read so far stay cached.
    ''' </summary>
    Private Sub LoadItems()
        Dim CurrentCol As Integer = 0
        Try
            ' Clears first so that the list and both indexes describe the same rows.
            ClearCache()

            _Items = New List(Of User)
            ' The typed Nothing selects the ExecuteSp overload that takes a SqlParameter array.
            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_users_get8", CType(Nothing, SqlClient.SqlParameter()))
            ' With no result table, _Items stays an empty list. Callers that test Count then try
            ' again on their next call.
            If ds.Tables.Count = 0 Then
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim u As New User(_session)
                ' A null currency code defaults to "DKK".
                If dr("currencycode").Equals(DBNull.Value) Then u.CurrencyCode = "DKK" Else u.CurrencyCode = dr("currencycode").ToString
                ' CurrentCol records the last step that completed and is shown in the error
                ' report. Example: a failing CBool on "enabled" reports ColC=3, because email was
                ' the last step done.
                CurrentCol = 0
                If dr("description").Equals(DBNull.Value) Then u.Description = "" Else u.Description = dr("description").ToString
                CurrentCol = 1
                If dr("displayname").Equals(DBNull.Value) Then u.DisplayName = "" Else u.DisplayName = dr("displayname").ToString
                CurrentCol = 2
                If dr("email").Equals(DBNull.Value) Then u.Email = "" Else u.Email = dr("email").ToString
                CurrentCol = 3
                u.Enabled = CBool(dr("enabled"))
                CurrentCol = 4
                u.Id = New Guid(dr("id").ToString)
                CurrentCol = 5
                u.LanguageKey = dr("languagekey").ToString
                CurrentCol = 6
                u.login = dr("userlogin").ToString
                CurrentCol = 7

                ' A null maxapprove becomes -1, and save writes that value back unchanged.
                If dr("maxapprove").Equals(DBNull.Value) Then _
                    u.MaxApprove = -1 _
                Else _
                    u.MaxApprove = CInt(dr("maxapprove"))

                CurrentCol = 8

                If dr("NextApprove").Equals(DBNull.Value) Then
                    u.NextApproveId = Guid.Empty
                Else
                    u.NextApproveId = New Guid(dr("NextApprove").ToString)
                End If
                CurrentCol = 9

                If dr("phone").Equals(DBNull.Value) Then u.Phone = "" Else u.Phone = dr("phone").ToString

                If dr("Changepassword").Equals(DBNull.Value) Then
                    u.ChangePassword = False
                Else
                    u.ChangePassword = CBool(dr("Changepassword"))
                End If

                CurrentCol = 10

                ' The columns checked with Columns.Contains are optional. Result sets without them
                ' still load, and each missing column gets the default shown.
                If ds.Tables(0).Columns.Contains("RecallProfile") Then
                    If dr("RecallProfile").Equals(DBNull.Value) Then
                        u.RecallProfile = Guid.Empty
                    Else
                        u.RecallProfile = New Guid(dr("RecallProfile").ToString)
                    End If
                Else
                    u.RecallProfile = Guid.Empty
                End If

                If ds.Tables(0).Columns.Contains("VendorNo") Then
                    If dr("VendorNo").Equals(DBNull.Value) Then
                        u.UserVendor = ""
                    Else
                        u.UserVendor = CStr(dr("VendorNo"))
                    End If
                Else
                    u.UserVendor = ""
                End If

                If ds.Tables(0).Columns.Contains("PleoOwner") Then
                    If dr("PleoOwner").Equals(DBNull.Value) Then
                        u.PleoOwner = ""
                    Else
                        u.PleoOwner = CStr(dr("PleoOwner"))
                    End If
                Else
                    u.PleoOwner = ""
                End If

                If ds.Tables(0).Columns.Contains("PleoFlowProfile") Then
                    If dr("PleoFlowProfile").Equals(DBNull.Value) Then
                        u.PleoFlowProfile = Guid.Empty
                    Else
                        u.PleoFlowProfile = New Guid(dr("PleoFlowProfile").ToString)
                    End If
                Else
                    u.PleoFlowProfile = Guid.Empty
                End If

                ' Ad is read without a column check, so a result set without "ad" throws and ends
                ' the load.
                If Not dr("ad").Equals(DBNull.Value) Then
                    u.Ad = dr("ad").ToString
                End If

                If ds.Tables(0).Columns.Contains("ServiceUser") Then
                    u.ServiceUser = CBool(dr("ServiceUser"))
                End If

                If ds.Tables(0).Columns.Contains("NextApproveFlowProfile") Then
                    If dr("NextApproveFlowProfile").Equals(DBNull.Value) Then
                        u.NextApproveFlowId = Guid.Empty
                    Else
                        u.NextApproveFlowId = New Guid(dr("NextApproveFlowProfile").ToString)
                    End If
                Else
                    u.NextApproveFlowId = Guid.Empty
                End If

                ' When the EmployeeId or UserId column is absent, the property keeps whatever the
                ' User constructor set.
                If ds.Tables(0).Columns.Contains("EmployeeId") Then
                    If dr("EmployeeId").Equals(DBNull.Value) Then
                        u.EmployeeId = String.Empty
                    Else
                        u.EmployeeId = CStr(dr("EmployeeId"))
                    End If
                End If
                If ds.Tables(0).Columns.Contains("UserId") Then
                    If dr("UserId").Equals(DBNull.Value) Then
                        u.UserId = Guid.Empty
                    Else
                        u.UserId = New Guid(dr("UserId").ToString)
                    End If
                End If

                _Items.Add(u)
                ' Hashtable.Add throws on a duplicate Id or a duplicate lower-cased login. The
                ' catch then reports it and the remaining rows are not loaded.
                _IdList.Add(u.Id, u)
                _loginList.Add(u.login.ToLower, u)
            Next

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.LoadItems(ColC=" & CurrentCol.ToString & "):" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the user's editable fields by Id through p_Users_Save10. AccessLevel is always sent
    ''' as 1. PleoOwner, PleoFlowProfile, ServiceUser and UserId, which LoadItems reads, are not
    ''' sent. Errors are reported, not thrown.
    ''' </summary>
    Public Sub save(ByVal Item As User)
        Try
            Dim params As New List(Of Syveza.Entities.QueryParameter)
            params.Add(New Syveza.Entities.QueryParameter("@id", DbType.Guid, Item.Id))
            params.Add(New Syveza.Entities.QueryParameter("@displayname", DbType.String, Item.DisplayName))
            params.Add(New Syveza.Entities.QueryParameter("@Enabled", DbType.Boolean, Item.Enabled))
            params.Add(New Syveza.Entities.QueryParameter("@MaxApprove", DbType.Int32, Item.MaxApprove))
            params.Add(New Syveza.Entities.QueryParameter("@NextApprove", DbType.Guid, Item.NextApproveId))
            params.Add(New Syveza.Entities.QueryParameter("@AccessLevel", DbType.Int32, 1))
            params.Add(New Syveza.Entities.QueryParameter("@LanguageKey", DbType.String, Item.LanguageKey))
            params.Add(New Syveza.Entities.QueryParameter("@Email", DbType.String, Item.Email))
            params.Add(New Syveza.Entities.QueryParameter("@CurrencyCode", DbType.String, Item.CurrencyCode))
            params.Add(New Syveza.Entities.QueryParameter("@Phone", DbType.String, Item.Phone))
            params.Add(New Syveza.Entities.QueryParameter("@Description", DbType.String, Item.Description))
            params.Add(New Syveza.Entities.QueryParameter("@ChangePassword", DbType.Boolean, Item.ChangePassword))
            params.Add(New Syveza.Entities.QueryParameter("@Ad", DbType.String, Item.Ad))
            params.Add(New Syveza.Entities.QueryParameter("@RecallProfile", DbType.Guid, Item.RecallProfile))
            params.Add(New Syveza.Entities.QueryParameter("@VendorNo", DbType.String, Item.UserVendor))
            params.Add(New Syveza.Entities.QueryParameter("@NextApproveFlowProfile", DbType.Guid, Item.NextApproveFlowId))
            params.Add(New Syveza.Entities.QueryParameter("@EmployeeId", DbType.String, Item.EmployeeId))
            _session.Invoices.ExecuteSp("p_Users_Save10", params)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.Save(" & Item.login & "):" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the user from the API client rather than from the local cache.
    ''' </summary>
    Public Function GetByLogin(ByVal Login As String) As DTO.User
        Return _session.ApiClient.GetUserByLogin(Login)
    End Function

    Public Function GetCompanyUserById(ByVal id As Guid) As DTO.CompanyUser
        Return _session.ApiClient.GetCompanyUserByUserId(id)
    End Function

    ''' <summary>
    ''' Case-insensitive lookup in the local login cache. An empty or missing cache is reloaded
    ''' first. An unknown login or any error returns Nothing.
    ''' </summary>
    Public Function GetByLoginOld(ByVal Login As String) As User
        Try
            If _Items Is Nothing Then
                LoadItems()
            Else
                If _Items.Count = 0 Then LoadItems()
            End If
            If _loginList.ContainsKey(Login.ToLower) Then Return CType(_loginList(Login.ToLower), User) Else Return Nothing
        Catch ex As Exception
            _session.Exceptions.Report("Users.GetByLogin(" & Login & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Plain-text password held for the session. PasswordEncrypted derives its MD5 on each read.
    ''' </summary>
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property
    Public ReadOnly Property PasswordEncrypted As String
        Get
            Return _session.Crypto.MD5(_Password)
        End Get
    End Property
    ''' <summary>
    ''' The setter also fetches MustAccount for the user's login. Setting Nothing throws, because
    ''' the setter reads value.login.
    ''' </summary>
    Public Property CurrentUser_Old As User
        Get
            Return _CurrentUser_old
        End Get
        Set(ByVal value As User)
            _CurrentUser_old = value
            _CurrentUser_old.MustAccount = _session.Accounting.MustAccountGet(_CurrentUser_old.login)
        End Set
    End Property

    Public Property CurrentUser() As DTO.CompanyUser
        Get
            Return _CurrentUser
        End Get
        Set(ByVal value As DTO.CompanyUser)
            _CurrentUser = value
        End Set
    End Property
#Region "Functions"

    ''' <summary>
    ''' Returns the first column of the first matching row. When no row exists, it creates the
    ''' setting with "0" and returns "0", so the next call reads the stored row. On error it returns
    ''' "0" without creating anything.
    ''' </summary>
    Public Function getSearchSetting(ByVal userId As Guid, ByVal dimention As String) As String

        Try

            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@userID", DbType.Guid, userId))
            Params.Add(New Syveza.Entities.QueryParameter("@dimention", DbType.String, dimention))
            Dim dset As DataSet = _session.Invoices.ExecuteSp("p_Usersetting_Get", Params)

            If dset.Tables(0).Rows.Count > 0 Then
                Return dset.Tables(0).Rows(0).ItemArray(0).ToString
            Else
                createSearchSetting(userId, dimention, "0")

                Return "0"
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.getSearchSetting(" & userId.ToString & "; " & dimention & "):" & ex.Message, ex)
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Updates one setting value through p_UserSetting_Update. Errors are reported, not thrown.
    ''' </summary>
    Public Sub updateSearchSetting(ByVal userId As Guid, ByVal dimention As String, ByVal value As String)

        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@userID", DbType.Guid, userId))
            Params.Add(New Syveza.Entities.QueryParameter("@dimention", DbType.String, dimention))
            Params.Add(New Syveza.Entities.QueryParameter("@value", DbType.String, value))
            _session.Invoices.ExecuteSp("p_UserSetting_Update", Params)

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.updateSearchSetting(" & userId.ToString & "; " & dimention & "):" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The create procedure names its parameters UserId, KeyName and KeyValue, while the get and
    ''' update procedures use userID and dimention.
    ''' </summary>
    Public Sub createSearchSetting(ByVal userId As Guid, ByVal dimention As String, ByVal value As String)

        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@UserId", DbType.Guid, userId))
            Params.Add(New Syveza.Entities.QueryParameter("@KeyName", DbType.String, dimention))
            Params.Add(New Syveza.Entities.QueryParameter("@KeyValue", DbType.String, value))
            _session.Invoices.ExecuteSp("p_Usersetting_Create", Params)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.createSearchSetting(" & userId.ToString & "; " & dimention & "):" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both split queries return the procedure's DataSet, or Nothing after an error is reported.
    ''' </summary>
    Public Function getSplitsByUserId(ByVal userId As Guid) As DataSet

        Try

            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@UserId", DbType.Guid, userId))
            Return _session.Invoices.ExecuteSp("p_getSplitsByUserId", Params)

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.getSplitsByUserId(" & userId.ToString & ";  ):" & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    Public Function getSplitsByUserId_V2(ByVal userId As Guid) As DataSet

        Try

            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@UserId", DbType.Guid, userId))
            Return _session.Invoices.ExecuteSp("p_getSplitsByUserId_V2", Params)

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.getSplitsByUserId_V2.getSplitsByUserId(" & userId.ToString & ";  ):" & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The audit entry goes through SharedSession.Session, not _session. It is written only if the
    ''' delete procedure did not throw.
    ''' </summary>
    Public Sub deleteSplitRelation(ByVal Split_Id As Guid)
        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@SplitId", DbType.Guid, Split_Id))

            _session.Invoices.ExecuteSp("p_deleteSplitRelation", Params)
            SharedSession.Session.ApiClient.CreateAudit(DTO.AdminLogInfo.EventTypes.Delete, DTO.AdminLogInfo.ActionTypes.User, Split_Id, Nothing, "Split", Nothing, Nothing)

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.deleteSplitRelation(" & Split_Id.ToString & ";  ):" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' SplitId is the text split number and Split_ID the Guid key. The audit records the text
    ''' SplitId and a "Split: userId" description.
    ''' </summary>
    Public Sub createSplitRelation(ByVal VendorNo As String, ByVal userId As Guid, ByVal SplitId As String, ByVal flowId As Guid, ByVal Split_ID As Guid)
        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@VendorNo", DbType.String, VendorNo))
            Params.Add(New Syveza.Entities.QueryParameter("@UserId", DbType.Guid, userId))
            Params.Add(New Syveza.Entities.QueryParameter("@SplitId", DbType.String, SplitId))
            Params.Add(New Syveza.Entities.QueryParameter("@flowId", DbType.Guid, flowId))
            Params.Add(New Syveza.Entities.QueryParameter("@split_Id", DbType.Guid, Split_ID))

            _session.Invoices.ExecuteSp("p_createSplitRelation", Params)
            SharedSession.Session.ApiClient.CreateAudit(DTO.AdminLogInfo.EventTypes.Create, DTO.AdminLogInfo.ActionTypes.User, Nothing, SplitId, String.Format("Split: {0}", userId), Nothing, Nothing)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.createSplitRelation(" & userId.ToString & ";  ):" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the rows that match the split number and vendor, or Nothing after an error is
    ''' reported.
    ''' </summary>
    Public Function checkSplitID(ByVal SplitId As String, ByVal VendorNo As String) As DataSet
        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@SplitId", DbType.String, SplitId))
            Params.Add(New Syveza.Entities.QueryParameter("@VendorNo", DbType.String, VendorNo))

            Return _session.Invoices.ExecuteSp("p_checkSplitID", Params)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Users.deleteSplitRelation(" & SplitId & ";  ):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads UsesInvoiceSplit from the first row of the server-side customer record for this
    ''' database's serial. No DataSet or no table gives False. An empty table or a null value throws
    ''' inside Try, which also gives False.
    ''' </summary>
    Public Function CustomerUsesSplit() As Boolean

        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@SerialNumber", DbType.String, _session.Invoices.CurrentDatabase.Serialnumber))
            Dim dset As DataSet = _session.Invoices.ExecuteServerSp("p_Customers_Get_Connection", Params)

            If dset Is Nothing Then
                Return False
            ElseIf dset.Tables.Count = 0 Then
                Return False
            Else
                Dim usesSplit As Boolean = Convert.ToBoolean(dset.Tables(0).Rows(0)("UsesInvoiceSplit"))
                Return usesSplit
            End If
        Catch ex As Exception
            _session.Exceptions.Report("InvoiceSplitClass.CustomerUsesSplit(;  ):" & ex.Message, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same procedure and fallbacks as CustomerUsesSplit, reading the UsesNovemberFirst column
    ''' instead. Each call queries the server again.
    ''' </summary>
    Public Function CustomerUsesNovemberFirst() As Boolean

        Try
            Dim Params As New List(Of Syveza.Entities.QueryParameter)
            Params.Add(New Syveza.Entities.QueryParameter("@SerialNumber", DbType.String, _session.Invoices.CurrentDatabase.Serialnumber))
            Dim dset As DataSet = _session.Invoices.ExecuteServerSp("p_Customers_Get_Connection", Params)

            If dset Is Nothing Then
                Return False
            ElseIf dset.Tables.Count = 0 Then
                Return False
            Else
                Dim usesNovemberFirst As Boolean = Convert.ToBoolean(dset.Tables(0).Rows(0)("UsesNovemberFirst"))
                Return usesNovemberFirst
            End If
        Catch ex As Exception
            _session.Exceptions.Report("InvoiceSplitClass.CustomerUsesNovemberFirst(;  ):" & ex.Message, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Send create user notifications
    ''' </summary>
    ''' <param name="userId">User Id</param>
    ''' <returns>True or false</returns>
    ''' <remarks></remarks>
    Public Function SendCreateUserNotification(ByVal userId As String) As Boolean
        ' Sent through the shared session's API client, not _session.
        Return SharedSession.Session.ApiClient.SendCreateUserNotification(userId)
    End Function

#End Region
End Class
