' Keeps a lazily loaded list of POP3 server settings and writes them back through stored
' procedures. The list is filled from p_pop3Server_Get the first time Items or Add needs it, and
' ClearCache drops it so the next access reloads. Save writes one server's settings with
' p_pop3Server_Save, while Add and SaveAll call each POP3Server's own Save.
Imports Syveza.Entities

Public Class POP3Servers
    Private _Items As List(Of POP3Server)
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Duplicates are found by List.Contains, so by POP3Server's Equals. A new item is added and
    ''' saved at once, and one already in the list is ignored.
    ''' </summary>
    Public Sub Add(ByVal Item As POP3Server)
        If _Items Is Nothing Then LoadItems()

        If _Items.Contains(Item) = False Then
            _Items.Add(Item)
            Item.Save()
        End If
    End Sub

    ''' <summary>
    ''' Each row passes through Add, so every loaded server is also saved again as it is loaded. A
    ''' null FolderId becomes Guid.Empty. On an error the failure is reported, and the list keeps
    ''' the rows read before it.
    ''' </summary>
    Private Sub LoadItems()
        Try
            If _Items IsNot Nothing Then
                _Items.Clear()
                _Items = Nothing
            End If

            _Items = New List(Of POP3Server)

            Dim dac As New DataResult("p_pop3Server_Get", _session)

            If dac.HasData Then
                For Each row As DataRow In dac.Ds.Tables(0).Rows
                    Dim srv As New POP3Server(_session)
                    srv.Description = row("Description").ToString
                    srv.Enabled = CBool(row("Enabled"))
                    If row("FolderId").Equals(DBNull.Value) Then
                        srv.FolderId = System.Guid.Empty
                    Else
                        srv.FolderId = CType(row("FolderId"), Guid)
                    End If
                    srv.Id = CType(row("Id"), Guid)
                    srv.KeepOnServer = CBool(row("Keeponserver"))
                    srv.Name = row("name").ToString
                    srv.Password = row("password").ToString
                    srv.Server = row("Server").ToString
                    srv.Username = row("usename").ToString

                    Add(srv)
                Next
            End If

        Catch ex As Exception
            _session.Exceptions.Report("Pop3Servers.Get():" & ex.Message, ex)
        End Try
    End Sub

    Public Property Items() As List(Of POP3Server)
        Get
            ' Reading Items triggers the load on first use; the setter replaces the cache without
            ' saving anything.
            If _Items Is Nothing Then LoadItems()
            Return _Items
        End Get
        Set(ByVal value As List(Of POP3Server))
            _Items = value
        End Set
    End Property

    Public Sub SaveAll()
        Try
            If _Items Is Nothing Then Exit Sub

            For Each row As POP3Server In _Items
                row.Save()
            Next
        Catch ex As Exception
            _session.Exceptions.Report("Pop3Servers.saveAll():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub Save(ByVal Item As POP3Server)
        Try
            ' A server without an id gets a new Guid here, and it is written back to the item so
            ' later saves reuse it.
            If Item.Id = Guid.Empty Then Item.Id = Guid.NewGuid

            ' Parameterize
            Dim Params As New List(Of QueryParameter)
            Params.Add(New QueryParameter("@Id", DbType.Guid, Item.Id))
            Params.Add(New QueryParameter("@Name", DbType.String, Item.Name))
            Params.Add(New QueryParameter("@Description", DbType.String, Item.Description))
            Params.Add(New QueryParameter("@Server", DbType.String, Item.Server))
            Params.Add(New QueryParameter("@Username", DbType.String, Item.Username))
            Params.Add(New QueryParameter("@Password", DbType.String, Item.Password))
            Params.Add(New QueryParameter("@FolderId", DbType.Guid, Item.FolderId))
            Params.Add(New QueryParameter("@Enabled", DbType.Boolean, Item.Enabled))
            Params.Add(New QueryParameter("@KeepOnServer", DbType.Boolean, Item.KeepOnServer))

            ' Execute Data Action Object:
            Using dac As New DataResult("p_pop3Server_Save", Params, QueryDestination.Local, _session)
            End Using

        Catch ex As Exception
            _session.Exceptions.Report("Pop3Servers.Save(" & Item.Name & "):" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' After this, Items and Add reload from the database on their next use.
    ''' </summary>
    Public Sub ClearCache()
        If _Items Is Nothing Then Exit Sub
        _Items.Clear()
        _Items = Nothing
    End Sub
End Class
