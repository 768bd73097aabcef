''' <summary>
''' Keeps a cached list of folder items from several named trees and builds WinForms tree nodes from
''' it. loadItems reads every item once; _Items stays Nothing until then and again after ClearCache.
''' Add, Remove, GetItem(Id), GetParentFolder and BuildTree load on demand. GetSubFolders,
''' GetItem(Id, TreeName) and LoadSubItems read the cache as it is, so one of the loading calls must
''' come first. BuildTree places the root items, and LoadSubItems recurses down the ParentId links,
''' checking access for each item. InheritSecurity copies a folder's access rows to another folder
''' and mirrors them into the session's TreeItemSecurities cache.
''' </summary>
Public Class TreeItems
    Private _Items As List(Of Entities.TreeItem) = Nothing
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub Add(Item As Entities.TreeItem)
        loadItems()

        ' Created is set here even when the item was already cached, and Save sends no Created
        ' value.
        If Not _Items.Contains(Item) Then _Items.Add(Item)
        Item.Created = Now
        Save(Item)
    End Sub

    Public Sub Remove(Item As Entities.TreeItem)
        loadItems()

        ' An item that is not in the cache is not deleted from the database either.
        If _Items.Contains(Item) Then
            _Items.Remove(Item)
            Dim params(0) As SqlClient.SqlParameter
            params(0) = New SqlClient.SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Item.Id
            _session.Invoices.ExecuteSp("p_TreeItems_Delete", params)
        End If
    End Sub

    ''' <summary>
    ''' Setup permissions for child directory from parent directory
    ''' </summary>
    ''' <param name="ParentId">Parent GUID</param>
    ''' <param name="ChildId">Child GUID</param>
    Public Sub InheritSecurity(ParentId As Guid, ChildId As Guid)
        Try
            ' Reads the parent's rules straight from the table rather than through
            ' TreeItemSecurities.
            Dim ds As DataSet = _session.Invoices.ExecuteSQL("select * from treeitemssecurity where folderid='" & ParentId.ToString & "'")
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            Dim query As String = ""
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Single quotes in the tree name and group Id are doubled for the SQL literal, and
                ' the child row gets no explicit Id.
                query = "insert into treeitemssecurity (TreeName,folderid,UserGroupId,DenyAccess)" & _
                        " values ('" & dr("treename").ToString.Replace("'", "''") & "','" & ChildId.ToString & "','" & dr("usergroupid").ToString.Replace("'", "''") & "'," & CInt(dr("denyaccess")) & ")"
                _session.Invoices.ExecuteSQL(query)

                ' The cached copy gets its own new Id, separate from the inserted row.
                Dim nTis As New Entities.TreeItemSecurity(_session)
                nTis.DenyAccess = dr("denyaccess")
                nTis.FolderId = ChildId
                nTis.Id = Guid.NewGuid
                nTis.TreeName = dr("treename").ToString
                nTis.UsergroupId = dr("usergroupid")

                _session.TreeItemSecurities.Add(nTis)
            Next
        Catch ex As Exception
            _session.Exceptions.Report("TreeItems.InheritSecurity(Parent=" & ParentId.ToString & ",Child=" & ChildId.ToString & "):" & ex.Message, ex)
        End Try
    End Sub

    Public Function GetParentFolder(FolderId As Guid) As Entities.TreeItem
        Dim ti As Entities.TreeItem = GetItem(FolderId)
        If ti Is Nothing Then
            Return Nothing
        End If
        ' A root item has an empty ParentId and so has no parent.
        If ti.ParentId.Equals(Guid.Empty) Then
            Return Nothing
        Else
            Return GetItem(ti.ParentId)
        End If
    End Function

    Public Function GetSubFolders(FolderId As Guid, TreeName As String) As List(Of Entities.TreeItem)
        Dim result As New List(Of Entities.TreeItem)

        Try
            ' If the cache is not loaded yet, this loop raises an error that is reported, and an
            ' empty list is returned.
            For Each tI As Entities.TreeItem In _Items
                If tI.ParentId.Equals(FolderId) And tI.TreeName = TreeName Then
                    result.Add(tI)
                End If
            Next
            GetSubFolders = result
        Catch ex As Exception
            _session.Exceptions.Report("Treeitems.GetSubfolders(Tree=" & TreeName & "):" & ex.Message, ex)
            Return result
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter as the overload above but has no error handling, so an unloaded cache
    ''' throws to the caller. The tree name match is case-sensitive.
    ''' </summary>
    Public Function GetSubFolders(ParentFolder As Entities.TreeItem) As List(Of Entities.TreeItem)
        Dim result As New List(Of Entities.TreeItem)

        For Each tI As Entities.TreeItem In _Items
            If tI.ParentId.Equals(ParentFolder.Id) And tI.TreeName = ParentFolder.TreeName Then
                result.Add(tI)
            End If
        Next
        GetSubFolders = result
    End Function

    Public Function GetItem(Id As Guid, TreeName As String) As Entities.TreeItem
        Try
            For Each tI As Entities.TreeItem In _Items
                ' Tree names match ignoring case. Errors, such as an unloaded cache, are reported
                ' and give Nothing.
                If tI.Id.Equals(Id) And tI.TreeName.ToLower = TreeName.ToLower Then
                    Return tI
                End If
            Next
            GetItem = Nothing
        Catch ex As Exception
            _session.Exceptions.Report("TreeItems.GetItem(TreeName=" & TreeName & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    Public Function GetItem(Id As Guid) As Entities.TreeItem
        loadItems()
        For Each tI As Entities.TreeItem In _Items
            If tI.Id.Equals(Id) Then
                Return tI
            End If
        Next
        GetItem = Nothing
    End Function

    Public Sub ClearCache()
        If Not _Items Is Nothing Then
            _Items.Clear()
            _Items = Nothing
        End If
    End Sub

    Public Sub Save(Item As Entities.TreeItem)
        ' The six parameters cover every loaded field except Created.
        Dim params(5) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@Id"
        params(0).Value = Item.Id
        params(1) = New SqlClient.SqlParameter
        params(1).DbType = DbType.String
        params(1).ParameterName = "@TreeName"
        params(1).Value = Item.TreeName
        params(2) = New SqlClient.SqlParameter
        params(2).DbType = DbType.String
        params(2).ParameterName = "@Name"
        params(2).Value = Item.Name
        params(3) = New SqlClient.SqlParameter
        params(3).DbType = DbType.Guid
        params(3).ParameterName = "@ParentId"
        params(3).Value = Item.ParentId
        params(4) = New SqlClient.SqlParameter
        params(4).DbType = DbType.String
        params(4).ParameterName = "@ImageKey"
        params(4).Value = Item.ImageKey
        params(5) = New SqlClient.SqlParameter
        params(5).DbType = DbType.String
        params(5).ParameterName = "@TagData"
        params(5).Value = Item.Tag

        _session.Invoices.ExecuteSp("p_TreeItems_Save", params)
    End Sub

    Private Sub loadItems()
        If Not _Items Is Nothing Then Exit Sub

        _Items = New List(Of Entities.TreeItem)
        Dim ds As DataSet = _session.Invoices.ExecuteSp("p_TreeItems_Get", CType(Nothing, SqlClient.SqlParameter()))
        ' A missing data set leaves an empty list that is not Nothing, so it counts as loaded
        ' until ClearCache.
        If ds Is Nothing Then Exit Sub

        For Each dr As DataRow In ds.Tables(0).Rows
            Dim tItem As New Entities.TreeItem(_session)
            tItem.Id = dr("id")
            tItem.ImageKey = dr("imagekey").ToString
            tItem.Name = dr("name").ToString
            tItem.ParentId = dr("ParentId")
            tItem.Tag = dr("TagData").ToString
            tItem.TreeName = dr("TreeName").ToString
            tItem.Created = dr("created")

            _Items.Add(tItem)
        Next
    End Sub

    Public Sub BuildTree(Node As TreeNode, TreeName As String, ByRef ContextMenu As ContextMenuStrip, ImageIndex As Integer)
        Dim tNode As TreeNode

        loadItems()
        Node.Nodes.Clear()

        For Each ti As Entities.TreeItem In _Items
            ' Node's existing children are removed first. Only root items of the named tree,
            ' matched case-insensitively and with an empty ParentId, become top nodes.
            If ti.TreeName.ToLower = TreeName.ToLower And ti.ParentId = Guid.Empty Then

                If ti.CanUserAccessFolder Then

                    ' The node is added before FullPath is read, so the path includes its parents.
                    tNode = Node.Nodes.Add(ti.Name)
                    tNode.ImageKey = ti.ImageKey
                    tNode.Tag = ti
                    tNode.ImageIndex = ImageIndex
                    tNode.StateImageIndex = ImageIndex
                    tNode.SelectedImageIndex = ImageIndex
                    ti.Path = tNode.FullPath
                    LoadSubItems(tNode, ti, ContextMenu, ImageIndex)
                    tNode.ContextMenuStrip = ContextMenu

                Else

                    ' A refused folder still shows by name, with image 9 and the text tag, but it
                    ' gets no children and no context menu.
                    tNode = Node.Nodes.Add(ti.Name)
                    tNode.ImageIndex = 9
                    tNode.SelectedImageIndex = 9
                    tNode.Tag = "ACCESS_DENIED"

                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the children of Node from the items whose ParentId is tItem.Id in the same tree,
    ''' with a case-sensitive tree name match. Each allowed child recurses, so the depth follows the
    ''' ParentId chain, which must contain no cycle.
    ''' </summary>
    Public Sub LoadSubItems(Node As TreeNode, tItem As Entities.TreeItem, ByRef ContextMenu As ContextMenuStrip, ImageIndex As Integer)
        Dim tNode As TreeNode

        Node.Nodes.Clear()

        For Each ti As Entities.TreeItem In _Items
            If ti.ParentId.Equals(tItem.Id) And ti.TreeName = tItem.TreeName Then
                tNode = Node.Nodes.Add(ti.Name)
                If ti.CanUserAccessFolder Then
                    tNode.ImageKey = ti.ImageKey
                    tNode.Tag = ti
                    tNode.ContextMenuStrip = ContextMenu
                    tNode.ImageIndex = ImageIndex
                    tNode.StateImageIndex = ImageIndex
                    tNode.SelectedImageIndex = ImageIndex
                    ti.Path = tNode.FullPath
                    LoadSubItems(tNode, ti, ContextMenu, ImageIndex)
                Else
                    tNode.ImageIndex = 9
                    tNode.SelectedImageIndex = 9
                    tNode.Tag = "ACCESS_DENIED"
                End If
            End If
        Next
    End Sub
End Class
