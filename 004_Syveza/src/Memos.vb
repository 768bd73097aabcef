''' <summary>
''' Caches the current user's memos from p_Memos_Get and writes changes with p_Memos_Save and
''' p_Memos_Delete. Items loads the cache only when it is empty. Save and Remove update both the
''' cache and the database, then raise onMemosChanged so listeners can refresh. Remove also deletes
''' the memo's document links before deleting the memo.
''' </summary>
Public Class Memos
    Private _Items As New List(Of Entities.Memo)
    Public Event onMemosChanged()
    Private _session As Session
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Function Items() As List(Of Entities.Memo)
        ' An empty list is the load trigger, so a user with no memos causes a query on every call.
        ' ClearCache empties the list, so the next call reloads.
        If _Items.Count = 0 Then
            LoadItems()
        End If
        Return _Items
    End Function
    Public Sub Remove(Item As Entities.Memo)
        ' Links and the database row are removed even when the memo is not in the cache.
        _session.DocumentLinks.RemoveByObjectId(Item.Id)
        If _Items.Contains(Item) Then
            _Items.Remove(Item)
        End If
        Dim params(0) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@Id"
        params(0).Value = Item.Id
        _session.Invoices.ExecuteSp("p_Memos_Delete", params)
        RaiseEvent onMemosChanged()
    End Sub
    Private Sub LoadItems()
        _Items.Clear()
        Dim params(0) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@UserId"
        ' Only memos for the current user are loaded, while Save writes each memo's own UserId.
        params(0).Value = _session.Users.CurrentUser.Id
        Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Memos_Get", params)
        If ds Is Nothing Then
            Exit Sub
        End If
        For Each r As DataRow In ds.Tables(0).Rows
            Dim item As New Entities.Memo(_session)
            With item
                .Created = r("Created")
                .Flag = r("Flag")
                .Id = r("Id")
                .Message = r("Message").ToString
                .StatusId = r("Statusid")
                .Subject = r("subject").ToString
                .UserId = r("UserId")
            End With
            _Items.Add(item)
        Next
    End Sub
    Public Sub Save(Item As Entities.Memo)
        ' The same procedure serves both insert and update. The cache gains the item before the
        ' database call.
        If Not _Items.Contains(Item) Then
            _Items.Add(Item)
        End If
        Dim Params(5) As SqlClient.SqlParameter

        Params(0) = New SqlClient.SqlParameter
        Params(0).DbType = DbType.Guid
        Params(0).ParameterName = "@Id"
        Params(0).Value = Item.Id

        Params(1) = New SqlClient.SqlParameter
        Params(1).DbType = DbType.Guid
        Params(1).ParameterName = "@UserId"
        Params(1).Value = Item.UserId

        Params(2) = New SqlClient.SqlParameter
        Params(2).DbType = DbType.Int16
        Params(2).ParameterName = "@Flag"
        Params(2).Value = Item.Flag

        Params(3) = New SqlClient.SqlParameter
        Params(3).DbType = DbType.Int16
        Params(3).ParameterName = "@StatusId"
        Params(3).Value = Item.StatusId

        Params(4) = New SqlClient.SqlParameter
        Params(4).DbType = DbType.String
        Params(4).ParameterName = "@Subject"
        Params(4).Value = Item.Subject

        Params(5) = New SqlClient.SqlParameter
        Params(5).DbType = DbType.String
        Params(5).ParameterName = "@Message"
        Params(5).Value = Item.Message

        _session.Invoices.ExecuteSp("p_Memos_Save", Params)
        RaiseEvent onMemosChanged()
    End Sub
    Public Sub ClearCache()
        ' No onMemosChanged event is raised when the cache is cleared.
        _Items.Clear()
    End Sub
End Class
