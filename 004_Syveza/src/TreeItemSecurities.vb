''' <summary>
''' Holds folder access rules and decides whether the current user may open a folder. LoadItems
''' fills two caches together: _List with every rule row, for editing, and hList with the current
''' user's folder flags, keyed by folder Id. CanUserAccessFolder reads only hList, while Add, Save
''' and GetItemByFolderGroup work on _List, and each of them loads first. ClearCache resets both
''' caches so that the next call reloads them. Writes go straight to stored procedures, and
''' ResetSecurityOnFolder leaves both caches as they were.
''' </summary>
Public Class TreeItemSecurities
    Private _List As New List(Of Entities.TreeItemSecurity)
    Private _ListIsLoaded As Boolean = False
    ''' <summary>
    ''' Maps a folder Id to the deny flag returned for the current user.
    ''' </summary>
    Private hList As New Hashtable
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub Add(Item As Entities.TreeItemSecurity)
        ' Loading first keeps a later lazy load from replacing the list and dropping this item.
        LoadItems()
        If Not _List.Contains(Item) Then _List.Add(Item)
    End Sub

    Public Sub ClearCache()
        _List.Clear()
        _ListIsLoaded = False
        hList.Clear()
    End Sub

    Private Sub LoadPersonSecurityFolders()
        ' Filled only when empty; LoadItems clears it first, so there it always reloads. A folder
        ' Id repeated in the result makes Hashtable.Add throw.
        If hList.Count = 0 Then
            Dim params As New List(Of Entities.QueryParameter)
            params.Add(New Entities.QueryParameter("@UserId", DbType.Guid, _session.Users.CurrentUser.Id))
            Using dr As New Entities.DataResult("p_Access_BoardFolders_Get", params, Entities.QueryDestination.Local, _session)
                If dr.HasData Then
                    For Each drd As DataRow In dr.Ds.Tables(0).Rows
                        hList.Add(CType(drd("folderid"), Guid), CBool(drd("denyaccess")))
                    Next
                End If
            End Using
        End If
    End Sub

    Private Sub LoadItems()
        If _ListIsLoaded Then Exit Sub
        ' The flag is set before reading, so an empty result also counts as loaded until
        ' ClearCache.
        _ListIsLoaded = True

        _List.Clear()
        hList.Clear()

        LoadPersonSecurityFolders()

        Dim ds As DataSet = _session.Invoices.ExecuteSp("p_TreeItemSecurity_Get", CType(Nothing, SqlClient.SqlParameter()))
        If ds.Tables.Count = 0 Then Exit Sub
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        For Each dr As DataRow In ds.Tables(0).Rows
            Dim ti As New Entities.TreeItemSecurity(_session)
            ti.DenyAccess = dr("DenyAccess")
            ti.FolderId = dr("FolderId")
            ti.Id = dr("Id")
            ti.TreeName = dr("treename").ToString
            ti.UsergroupId = dr("UserGroupId")
            _List.Add(ti)
        Next
    End Sub

    Public Sub ResetSecurityOnFolder(FolderId As Guid)
        Dim params As New List(Of Entities.QueryParameter)
        params.Add(New Entities.QueryParameter("@folderId", DbType.Guid, FolderId))
        _session.Invoices.ExecuteSp("p_Access_BoardFolders_ResetFolder", params)
    End Sub

    Public Function CanUserAccessFolder(Folder As Entities.TreeItem) As Boolean
        LoadItems()

        ' The login comparison ignores case, and a matching login skips every other check.
        If _session.Users.CurrentUser.UserInfo.Login.ToLower = "admin" Then Return True

        ' Members of this fixed group are allowed every folder.
        Dim GrantAccessId As New Guid("cd565d75-4f98-4004-80bb-5e5d1848bd9f")
        Dim Group As Entities.Usergroup = _session.AccessControl.Usergroups.GetGroup(GrantAccessId)
        If Group.IsMember(_session.Users.CurrentUser.Id) Then
            Return True
        End If

        ' Under ALLOW the stored flag means deny, so a stored True returns False. Under any other
        ' profile the flag is read as a grant, so True returns True. A folder with no flag follows
        ' the profile: it is allowed under ALLOW and refused otherwise.
        If hList.ContainsKey(Folder.Id) Then
            If _session.AccessControl.BoardAccessProfile = BoardAccessProfile.ALLOW Then
                Return Not CBool(hList.Item(Folder.Id))
            Else
                Return CBool(hList.Item(Folder.Id))
            End If
        Else
            If _session.AccessControl.BoardAccessProfile = BoardAccessProfile.ALLOW Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Sub Save(Item As Entities.TreeItemSecurity)
        ' The cache is updated before the procedure runs, so it holds the item even if the save
        ' fails.
        Add(Item)
        Dim params(4) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter()
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@Id"
        params(0).Value = Item.Id
        params(1) = New SqlClient.SqlParameter()
        params(1).DbType = DbType.String
        params(1).ParameterName = "@TreeName"
        params(1).Value = Item.TreeName
        params(2) = New SqlClient.SqlParameter()
        params(2).DbType = DbType.Guid
        params(2).ParameterName = "@FolderId"
        params(2).Value = Item.FolderId
        params(3) = New SqlClient.SqlParameter()
        params(3).DbType = DbType.Guid
        params(3).ParameterName = "@UserGroupId"
        params(3).Value = Item.UsergroupId
        params(4) = New SqlClient.SqlParameter()
        params(4).DbType = DbType.Boolean
        params(4).ParameterName = "@DenyAccess"
        params(4).Value = Item.DenyAccess
        _session.Invoices.ExecuteSp("p_TreeItemSecurity_Save", params)
    End Sub

    Public Function GetItemByFolderGroup(Folder As Entities.TreeItem, Group As Entities.Usergroup) As Entities.TreeItemSecurity
        LoadItems()

        ' A match needs the same tree name, compared trimmed and case-insensitive, the same folder
        ' Id and the same group Id.
        For Each ti As Entities.TreeItemSecurity In _List
            If Folder.TreeName.ToUpper.Trim = ti.TreeName.ToUpper.Trim Then
                If Folder.Id = ti.FolderId Then
                    If ti.UsergroupId = Group.Id Then Return ti
                End If
            End If
        Next

        ' With no match, a new rule is returned that is neither cached nor saved; pass it to Save
        ' to keep it. Its deny flag follows the profile and is True only under DENY.
        Dim newItem As New Entities.TreeItemSecurity(_session)
        If _session.AccessControl.BoardAccessProfile = BoardAccessProfile.DENY Then
            newItem.DenyAccess = True
        Else
            newItem.DenyAccess = False
        End If
        newItem.FolderId = Folder.Id
        newItem.Id = Guid.NewGuid
        newItem.TreeName = Folder.TreeName
        newItem.UsergroupId = Group.Id

        Return newItem
    End Function

End Class
