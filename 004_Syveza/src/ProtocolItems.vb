' Keeps an in-memory list of protocol items loaded from p_ProtocolItems_Get and writes items
' through p_ProtocolItems_Save, both via the session's invoices layer. Items and Add load the list
' on first use, and ClearCache drops it so the next access reloads from the database. Add saves to
' the database before caching, so the list only gains items whose save did not throw.
Imports Syveza.Entities

Public Class ProtocolItems
    Private _Items As List(Of ProtocolItem)
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub ClearCache()
        If (_Items IsNot Nothing) Then
            _Items.Clear()
            _Items = Nothing
        End If
    End Sub

    Public Sub Add(Item As Syveza.Entities.ProtocolItem)
        If (_Items Is Nothing) Then LoadItems()

        ' Contains uses the item's Equals, so an item already in the list is neither saved nor
        ' added again.
        If Not _Items.Contains(Item) Then
            Save(Item)
            _Items.Add(Item)
        End If
    End Sub

    Public Function Items() As List(Of Syveza.Entities.ProtocolItem)
        If _Items Is Nothing Then LoadItems()

        Return _Items
    End Function

    ''' <summary>
    ''' Errors are reported and rethrown, so when called from Add a failed save leaves the
    ''' item out of the cache.
    ''' </summary>
    Public Sub Save(Item As ProtocolItem)
        Try
            ' Five parameters, indexes 0 to 4. Created and Number are not sent; LoadItems reads
            ' them from the created and pid columns.
            Dim P(4) As SqlClient.SqlParameter

            P(0) = New SqlClient.SqlParameter
            P(0).DbType = DbType.Guid
            P(0).ParameterName = "@Id"
            P(0).Value = Item.Id

            P(1) = New SqlClient.SqlParameter
            P(1).DbType = DbType.Guid
            P(1).ParameterName = "@ownerid"
            P(1).Value = Item.OwnerId

            P(2) = New SqlClient.SqlParameter
            P(2).DbType = DbType.String
            P(2).ParameterName = "@Subject"
            P(2).Value = Item.Subject

            P(3) = New SqlClient.SqlParameter
            P(3).DbType = DbType.String
            P(3).ParameterName = "@Message"
            P(3).Value = Item.Message

            P(4) = New SqlClient.SqlParameter
            P(4).DbType = DbType.Boolean
            P(4).ParameterName = "@Active"
            P(4).Value = Item.Active

            _session.Invoices.ExecuteSp("p_ProtocolItems_Save", P)
        Catch ex As Exception
            _session.Exceptions.Report("ProtocolItems.Save():" & ex.Message, ex)
            Throw
        End Try
    End Sub

    Private Sub LoadItems()
        Try
            ' ClearCache sets _Items to Nothing, so the new list has to be created after this
            ' call.
            ClearCache()

            ' ---------------------------------------------------------------------------
            _Items = New List(Of ProtocolItem)
            ' ---------------------------------------------------------------------------
            Dim ds = _session.Invoices.ExecuteSp("p_ProtocolItems_Get", CType(Nothing, SqlClient.SqlParameter()))
            If Not ds Is Nothing Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim pi As New ProtocolItem(_session)
                    pi.Active = CBool(row("active"))
                    pi.Created = CDate(row("created"))
                    ' Id and OwnerId are assigned from the raw column values without conversion.
                    pi.Id = row("Id")
                    pi.Message = row("Message").ToString
                    pi.Number = CInt(row("pid"))
                    pi.OwnerId = row("ownerid")
                    pi.Subject = row("subject").ToString
                    _Items.Add(pi)
                Next
            End If

        Catch ex As Exception
            ' A failure mid-load is reported, not thrown. The list keeps the rows added so far and
            ' is not reloaded until ClearCache is called.
            _session.Exceptions.Report("ProtocolItems.LoadItems():" & ex.Message, ex)
        End Try
    End Sub
End Class
