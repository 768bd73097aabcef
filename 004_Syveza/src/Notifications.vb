Imports System.Data.SqlClient
Imports Syveza.Invoices.CryptoHelper
Imports Syveza.BFOnline.Library.BFO
Imports Syveza.Entities
Imports Syveza.BFOnline.Library.Helpers
Imports Microsoft.AspNet.SignalR.Client

''' <summary>
''' Keeps an in-memory cache of notification headers loaded from p_NotificationHeaders_Get and
''' mirrors additions, saves and deletions to the database through session stored procedures. Every
''' member that touches the cache loads it lazily first. Exceptions are caught and passed to the
''' session's exception reporter rather than thrown, so the only failure a caller can see is Nothing
''' from Items.
''' </summary>
Public Class Notifications
    Public _Items As List(Of Syveza.Entities.NotificationHeader)
    Public _session As Session

    Public Property Hub As IHubProxy

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Contains relies on the Equals of NotificationHeader; the item is added to the cache before
    ''' Save runs, and Save then assigns a new Id when the item's Id is empty.
    ''' </summary>
    Public Sub Add(ByVal Item As Entities.NotificationHeader)
        Try
            If _Items Is Nothing Then LoadItems()
            If Not _Items.Contains(Item) Then
                _Items.Add(Item)
                Save(Item)
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Notifications.Add():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub Delete(ByVal Item As Entities.NotificationHeader)
        Try
            If _Items Is Nothing Then LoadItems()
            ' A header that is not in the cache is neither removed from the database nor reported.
            If Not _Items.Contains(Item) Then Return
            _Items.Remove(Item)
            Dim Params As New List(Of QueryParameter)
            Params.Add(New Entities.QueryParameter("@Id", DbType.Guid, Item.Id))
            _session.Invoices.ExecuteSp("p_NotificationHeaders_Delete", Params)
        Catch ex As Exception
            _session.Exceptions.Report("Notifications.Delete():" & ex.Message, ex)
        End Try
    End Sub

    Public Function Item(ByVal id As Guid) As Entities.NotificationHeader
        If _Items Is Nothing Then LoadItems()

        For Each n In _Items
            If n.Id = id Then
                Return n
            End If
        Next

        Return Nothing
    End Function

    Public ReadOnly Property Items As List(Of Entities.NotificationHeader)
        Get
            Try
                If _Items Is Nothing Then LoadItems()
                Return _Items
            Catch ex As Exception
                _session.Exceptions.Report("Notifications.Items():" & ex.Message, ex)
                Return Nothing
            End Try
        End Get
    End Property

    Public Sub Save(ByVal Item As Entities.NotificationHeader)
        Try
            If _Items Is Nothing Then LoadItems()
            ' The new Guid is written into the caller's object, so that same object carries the id
            ' the database row was saved under.
            If Item.Id = Guid.Empty Then Item.Id = Guid.NewGuid()

            Dim Params As New List(Of QueryParameter)
            Params.Add(New Entities.QueryParameter("@Id", DbType.Guid, Item.Id))
            Params.Add(New Entities.QueryParameter("@CreatedBy", DbType.String, Item.CreatedBy))
            Params.Add(New Entities.QueryParameter("@Name", DbType.String, Item.Name))
            Params.Add(New Entities.QueryParameter("@Deadline", DbType.DateTime, Item.Deadline))
            Params.Add(New Entities.QueryParameter("@Message", DbType.String, Item.Message))
            Params.Add(New Entities.QueryParameter("@MailsSent", DbType.DateTime, Item.MailsSent))
            _session.Invoices.ExecuteSp("p_NotificationHeaders_Save", Params)

            ' Save can be called directly with an item that was never added, and this line then
            ' puts it into the cache as well.
            If Not _Items.Contains(Item) Then _Items.Add(Item)
        Catch ex As Exception
            _session.Exceptions.Report("Notifications.Save():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub ClearCache()
        Try
            If _Items IsNot Nothing Then
                _Items.Clear()
                _Items = Nothing
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Notifications.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' If an exception occurs partway through, the partly filled list stays in place and is not
    ''' reloaded until ClearCache runs.
    ''' </summary>
    Private Sub LoadItems()
        Try
            _Items = New List(Of Entities.NotificationHeader)
            Dim DBResult As New Entities.DataResult("p_NotificationHeaders_Get", _session)
            If DBResult.HasData Then
                For Each r As DataRow In DBResult.Ds.Tables(0).Rows
                    Dim header As New Entities.NotificationHeader()
                    header.Created = CDate(r("created"))
                    header.CreatedBy = r("createdby").ToString()
                    ' The deadline and mailssent columns may be DBNull; in that case the header
                    ' keeps its default value for that property.
                    If Not r("deadline").Equals(DBNull.Value) Then header.Deadline = CDate(r("deadline"))
                    header.Id = CType(r("id"), Guid)
                    If Not r("mailssent").Equals(DBNull.Value) Then header.MailsSent = CDate(r("mailssent"))
                    header.Message = r("Message").ToString()
                    header.Name = r("name").ToString()
                    _Items.Add(header)
                Next
            End If
            DBResult.Dispose()
        Catch ex As Exception
            _session.Exceptions.Report("Notifications.LoadItems():" & ex.Message, ex)
        End Try
    End Sub
End Class
