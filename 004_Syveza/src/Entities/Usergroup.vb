' Represents a user group. Its member list is loaded lazily from p_UserGroups_GetMembers through
' the session's Invoices database and then kept in memory. AddMember and RemoveMember first make
' sure the list is loaded and check membership. They then call the matching stored procedure,
' write an admin log entry and update the cached list so it matches the database. Setting Id
' clears the cache, so the next access reloads for the new group. Errors on these paths are
' reported through the session rather than thrown.
Imports Syveza.Library.NetTools.Collections.GenericTools
Imports System.Data.SqlClient

Namespace Entities
    Public Class Usergroup
        Private _Id As Guid = Guid.Empty
        Private _Name As String = String.Empty
        Private _NoSelectiveAccounting As Boolean = False
        Private _Members As New List(Of User)
        Private _Features As System.Collections.Hashtable
        Private _session As Session
        ''' <summary>
        ''' Tells a loaded empty group apart from one not yet loaded; both have zero entries in
        ''' _Members.
        ''' </summary>
        Private _MembersLoaded As Boolean = False
        Public Property Description As String = String.Empty

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Returns list of group members in ReadOnly collection.
        ''' </summary>
        ''' <returns> Readonly collection.</returns>
        Public Function Members() As ObjectModel.ReadOnlyCollection(Of User)
            ' Returns a read-only view of the cached list itself, so later AddMember or
            ' RemoveMember calls show through it.
            If _Members.Count = 0 And Not _MembersLoaded Then LoadMembers()
            Return _Members.AsReadOnly
        End Function

        ''' <summary>
        ''' Private features loader for this usergroup.
        ''' </summary>
        Private Sub LoadFeatures()
            Dim CP(0) As SqlParameter
            Dim DS As DataSet

            ' Each call replaces any earlier table.
            _Features = New Hashtable

            CP(0) = New SqlParameter
            CP(0).DbType = DbType.Guid
            CP(0).ParameterName = "@GroupId"
            CP(0).Value = _Id

            ' Each row becomes one Feature keyed by its FeatureId, with an empty Name. A repeated
            ' FeatureId makes Hashtable.Add throw, and since this method has no Try block, that
            ' exception reaches the caller.
            DS = _session.Invoices.ExecuteSp("p_GetGroupSecurity", CP)
            If DS Is Nothing = False Then
                For Each DR As DataRow In DS.Tables(0).Rows
                    Dim Feature As New Feature(_session)

                    Feature.Id = CType(DR("FeatureId"), Guid)
                    Feature.Key = DR("Keyvalue").ToString
                    Feature.Name = String.Empty
                    Feature.Type = CInt(DR("featuretype"))
                    Feature.Create = CBool(DR("create"))
                    Feature.Delete = CBool(DR("delete"))
                    Feature.Execute = CBool(DR("execute"))
                    Feature.Read = CBool(DR("read"))
                    Feature.Write = CBool(DR("write"))

                    _Features.Add(Feature.Id, Feature)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Adds a member to this group
        ''' </summary>
        ''' <param name="UserId">User GUID</param>
        ''' <remarks>This method calls LoadMembers procedure if members collection already loaded</remarks>
        Public Sub AddMember(ByVal UserId As Guid)
            Try
                Dim CP(1) As SqlParameter

                If _Members.Count = 0 And Not _MembersLoaded Then LoadMembers()

                ' Adding an existing member does nothing: no procedure call and no log entry.
                If IsMember(UserId) Then Exit Sub

                CP(0) = New SqlParameter
                CP(0).DbType = DbType.Guid
                CP(0).ParameterName = "@GroupId"
                CP(0).Value = _Id

                CP(1) = New SqlParameter
                CP(1).DbType = DbType.Guid
                CP(1).ParameterName = "@UserId"
                CP(1).Value = UserId

                _session.Invoices.ExecuteSp("p_UserGroups_AddMember", CP)
                ' Logged through SharedSession.Session rather than this instance's _session, as a
                ' Create event of the Group action type carrying the user Id and the group Id as
                ' text.
                SharedSession.Session.Flow.AddAdminLogItem(AdminLogEventType.Create,
                                             AdminLogActionType.Group,
                                             Nothing,
                                             UserId, "UserId", "UserGroup", _Id.ToString)

                ' The cache gets the object the session's user lookup returns, so IsMember sees
                ' the new member without a reload.
                Dim User As User = _session.Users.GetById(UserId)
                _Members.Add(User)
            Catch ex As Exception
                _session.Exceptions.Report("AccessControl.UserGroups.AddMember(Id = " & UserId.ToString & "):" & ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Removes a member from this group
        ''' </summary>
        ''' <param name="UserId">User GUID</param>
        ''' <remarks>This method calls LoadMembers procedure if members collection already loaded</remarks>
        Public Sub RemoveMember(ByVal UserId As Guid)
            Try
                Dim CP(1) As SqlParameter
                Dim User As User

                If _Members.Count = 0 And Not _MembersLoaded Then LoadMembers()

                ' Removing a non-member does nothing.
                If Not IsMember(UserId) Then Exit Sub

                CP(0) = New SqlParameter
                CP(0).DbType = DbType.Guid
                CP(0).ParameterName = "@GroupId"
                CP(0).Value = _Id

                CP(1) = New SqlParameter
                CP(1).DbType = DbType.Guid
                CP(1).ParameterName = "@UserId"
                CP(1).Value = UserId

                _session.Invoices.ExecuteSp("p_UserGroups_RemoveMember", CP)

                ' The instance held in _Members is found by Id, so removal works even when GetById
                ' returns a different object for the same user.
                User = GetMember(_session.Users.GetById(UserId))
                If Not User Is Nothing Then
                    If _Members.Contains(User) Then
                        _Members.Remove(User)
                        ' The log entry is written only when the user was found in the cache. A
                        ' database removal of a user missing from the cache is not logged.
                        SharedSession.Session.Flow.AddAdminLogItem(AdminLogEventType.Delete,
                                                    AdminLogActionType.Group,
                                                    Nothing,
                                                    UserId, "UserId", "UserGroup", _Id.ToString)
                    End If
                End If
            Catch ex As Exception
                _session.Exceptions.Report("AccessControl.UserGroup.Removemember(ID = " & UserId.ToString & "):" & ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Linear search by Id. A Nothing argument makes User.Id throw; that ends in the catch, is
        ''' reported, and Nothing is returned.
        ''' </summary>
        Private Function GetMember(ByVal User As User) As User
            Try
                For Each U1 In _Members
                    If U1.Id.Equals(User.Id) Then Return U1
                Next

                Return Nothing
            Catch ex As Exception
                _session.Exceptions.Report("UserGroup.GetMember():" & ex.Message, ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Checks if object is a group member.
        ''' </summary>
        ''' <param name="UserId">User GUID to check.</param>
        ''' <returns>True if UserGUID is a group member, false is object is not a group member.</returns>
        ''' <remarks>This method calls LoadMembers procedure if members collection already loaded</remarks>
        Public Function IsMember(UserId As Guid) As Boolean
            Dim U As User

            ' Entries that are Nothing are skipped, because AddMember stores whatever the user
            ' lookup returned.
            If _Members.Count = 0 And Not _MembersLoaded Then LoadMembers()

            For Each U In _Members
                If U IsNot Nothing Then
                    If U.Id.Equals(UserId) = True Then Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Loads group members.
        ''' </summary>
        Private Sub LoadMembers()
            Try
                Dim CP(0) As SqlParameter
                Dim DS As DataSet

                ' Clearing first keeps a reload from duplicating entries.
                _Members.Clear()
                Debug.WriteLine("LoadMembers: " & _Id.ToString)
                CP(0) = New SqlParameter
                CP(0).DbType = DbType.Guid
                CP(0).ParameterName = "@GroupId"
                CP(0).Value = _Id

                DS = _session.Invoices.ExecuteSp("p_UserGroups_GetMembers", CP)

                If Not DS Is Nothing Then
                    For Each DR As DataRow In DS.Tables(0).Rows
                        Dim User As User = _session.Users.GetById(CType(DR("UserId"), Guid))
                        If User IsNot Nothing Then
                            ' Ids the session cannot resolve and disabled users are left out, so
                            ' the list can be shorter than the procedure result. A disabled member
                            ' therefore makes IsMember return False, and AddMember would call
                            ' p_UserGroups_AddMember for that user again.
                            If User.Enabled = True Then _Members.Add(User)
                        End If
                    Next
                End If

                ' Set only after a successful load. If the query throws, the flag stays False and
                ' the next access retries.
                _MembersLoaded = True
            Catch ex As Exception
                _session.Exceptions.Report("AccessControl.UserGroup.LoadMembers(Name=" & _Name & "):" & ex.Message, ex)
            End Try
        End Sub

        Public Overloads Overrides Function ToString() As String
            Return _Name
        End Function

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal Value As Guid)
                _Id = Value
                ' Clearing the list and the flag lets the next access load members for the new Id.
                _Members.Clear()
                _MembersLoaded = False
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property NoSelectivAccounting() As Boolean
            Get
                Return _NoSelectiveAccounting
            End Get
            Set(ByVal Value As Boolean)
                _NoSelectiveAccounting = Value
            End Set
        End Property
    End Class
End Namespace
