' Keeps an in-memory list of web link records from the invoice database and writes changes back
' through stored procedures. Items and ItemsInFolder fill the list on first use, Save and Remove
' update the list and the database together, and ClearCache empties it so the next read loads
' again.
Imports System.Data.SqlClient
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Library.Enums
Imports Syveza.Entities

Public Class WebLinks
    ''' <summary>
    ''' Serves as the cache for every read; an empty list means not yet loaded, so if the database
    ''' has no links each read queries it again.
    ''' </summary>
    Private _Items As New System.Collections.Generic.List(Of WebLink)
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Function Items() As List(Of WebLink)
        If _Items.Count = 0 Then
            LoadItems()
        End If

        Return _Items
    End Function

    Public Function ItemsInFolder(FolderId As Guid) As List(Of WebLink)
        If _Items.Count = 0 Then
            LoadItems()
        End If

        ' Returns a new list, so adding to or removing from it leaves the cache unchanged.
        Dim f As New List(Of WebLink)

        For Each i As WebLink In _Items
            If i.FolderId.Equals(FolderId) Then f.Add(i)
        Next

        Return f
    End Function

    Public Sub Remove(Item As WebLink)
        ' The database delete runs by Id even when the link was not in the cached list.
        If _Items.Contains(Item) Then _Items.Remove(Item)

        Dim p As SqlParameter() = {
            New SqlParameter() With {
            .DbType = DbType.Guid,
            .ParameterName = "@Id",
            .Value = Item.Id}
        }
        _session.Invoices.ExecuteSp("p_WebLinks_Delete", p)
    End Sub

    Public Sub Save(Item As WebLink)
        If Not _Items.Contains(Item) Then _Items.Add(Item)

        ' All seven fields are sent on every save, keyed by Id.
        Dim p As SqlParameter() = {
            New SqlParameter() With {
            .DbType = DbType.Guid,
            .ParameterName = "@Id",
            .Value = Item.Id},
            New SqlParameter() With {
            .DbType = DbType.String,
            .ParameterName = "@URL",
            .Value = Item.URL},
            New SqlParameter() With {
            .DbType = DbType.String,
            .ParameterName = "@Username",
            .Value = Item.UserName},
            New SqlParameter() With {
            .DbType = DbType.String,
            .ParameterName = "@Password",
            .Value = Item.Password},
            New SqlParameter() With {
            .DbType = DbType.String,
            .ParameterName = "@Domain",
            .Value = Item.Domain},
            New SqlParameter() With {
            .DbType = DbType.Guid,
            .ParameterName = "@FolderId",
            .Value = Item.FolderId},
            New SqlParameter() With {
            .DbType = DbType.String,
            .ParameterName = "@Description",
            .Value = Item.Description}
        }

        _session.Invoices.ExecuteSp("p_WebLinks_Save", p)
    End Sub

    Public Sub ClearCache()
        _Items.Clear()
    End Sub

    Private Sub LoadItems()
        Dim ds As DataSet

        _Items.Clear()
        ds = _session.Invoices.ExecuteSp("p_WebLinks_Get", CType(Nothing, SqlClient.SqlParameter()))

        ' A missing DataSet leaves the cache empty, so the next read tries again.
        If ds Is Nothing Then Exit Sub

        For Each r As DataRow In ds.Tables(0).Rows
            Dim d As New WebLink(_session)

            With d
                .Description = r("Description").ToString
                .Domain = r("Domain").ToString
                ' FolderId and Id take the raw column values, unlike the text fields which go
                ' through ToString.
                .FolderId = r("FolderId")
                .Id = r("Id")
                .Password = r("Password").ToString
                .URL = r("URL").ToString
                .UserName = r("Username").ToString
            End With

            _Items.Add(d)
        Next
    End Sub
End Class
