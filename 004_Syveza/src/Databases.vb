''' <summary>
''' Holds per-session data-access helpers. Databases keeps server settings and an in-memory list of
''' server databases, and can probe a candidate connection string. DocumentLinks caches
''' document-link rows and sends each change to stored procedures run through the session's Invoices
''' object. It loads lazily: Add, Remove and Items reload the whole table when the cache is empty or
''' the last load failed. Errors are reported to the session's Exceptions and swallowed, and write
''' paths update the cache only after the database call returns without error.
''' </summary>
Public Class Databases
    Private _Items As List(Of Entities.ServerDatabase) = New List(Of Entities.ServerDatabase)
    Private _session As Session

    Public Property ServerAddres As String = String.Empty
    Public Property ServerPort As Integer = 8001
    Public Property ConnectionString As String
    Public Property ApiUrl As String = String.Empty
    Public Property MasterApiAllways As Boolean = False
    Public Property Items As List(Of Entities.ServerDatabase)
        Get
            Return _Items
        End Get
        Set(value As List(Of Entities.ServerDatabase))
            _Items = value
        End Set
    End Property

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Serialnumber acts as the key. An item whose serial number is already in the list is silently
    ''' ignored, so the first one added wins.
    ''' </summary>
    Sub Add(Item As Entities.ServerDatabase)
        For Each itm As Entities.ServerDatabase In _Items
            If (itm.Serialnumber = Item.Serialnumber) Then Exit Sub
        Next

        _Items.Add(Item)
    End Sub

    Sub ClearCache()
        _Items.Clear()
    End Sub

    ''' <summary>
    ''' The candidate string is placed on the session before the Database object is built and
    ''' pinged. On success it stays in place. On a failed ping or an exception, the earlier value is
    ''' restored and False is returned.
    ''' </summary>
    Public Function TestConnectionString(s As String) As Boolean
        Dim previous As String = _session.Databases.ConnectionString
        Try
            _session.Databases.ConnectionString = s
            Dim db As New Entities.Database(_session)

            If db.Ping() Then
                Return True
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Databases.TestConnectionString():" + ex.Message, ex)
        End Try
        _session.Databases.ConnectionString = previous
        Return False
    End Function
End Class

Public Class DocumentLinks
    Private _Items As List(Of Entities.DocumentLink)
    Private _loadFailed As Boolean = False
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Sub Add(Item As Entities.DocumentLink)
        If (_Items Is Nothing OrElse _loadFailed) Then LoadItems()
        If (Not _Items.Contains(Item)) Then
            If TrySave(Item) Then _Items.Add(Item)
        End If
    End Sub

    ''' <summary>
    ''' Returns a new list, so callers can change it without affecting the cache. If the last load
    ''' failed partway, only the rows read before the error are searched.
    ''' </summary>
    Function Items(ObjectId As Guid) As List(Of Entities.DocumentLink)
        If (_Items Is Nothing OrElse _loadFailed) Then LoadItems()

        Dim result As New List(Of Entities.DocumentLink)
        For Each Item As Entities.DocumentLink In Me._Items
            If (Item.ObjectId.Equals(ObjectId)) Then result.Add(Item)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Deletes in the database whether or not the cache is loaded, and prunes the cache only if it
    ''' is loaded. If the procedure throws, the cache is left unchanged.
    ''' </summary>
    Sub RemoveByObjectId(ObjectId As Guid)
        Try
            Dim sqlParams(0) As SqlClient.SqlParameter

            sqlParams(0) = New SqlClient.SqlParameter()
            With sqlParams(0)
                .DbType = DbType.Guid
                .ParameterName = "@ObjectId"
                .Value = ObjectId
            End With

            _session.Invoices.ExecuteSp("p_DocumentLinks_RemoveByObjectId", sqlParams)
            If (Not _Items Is Nothing) Then _Items.RemoveAll(Function(i) i.ObjectId.Equals(ObjectId))
        Catch ex As Exception
            _session.Exceptions.Report("DocuentLinks.RemoveByObjectId():" + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is deleted unless the item is found in the cache, which relies on DocumentLink
    ''' equality. The database row goes first, and the cached entry is removed only if that call
    ''' succeeds.
    ''' </summary>
    Sub Remove(Item As Entities.DocumentLink)
        Try
            If (_Items Is Nothing OrElse _loadFailed) Then LoadItems()
            If (_Items.Contains(Item)) Then
                Dim sqlParams(0) As SqlClient.SqlParameter

                sqlParams(0) = New SqlClient.SqlParameter()
                With sqlParams(0)
                    .DbType = DbType.Guid
                    .ParameterName = "@Id"
                    .Value = Item.Id
                End With

                _session.Invoices.ExecuteSp("p_DocumentLinks_Remove", sqlParams)
                _Items.Remove(Item)
            End If
        Catch ex As Exception
            _session.Exceptions.Report("DocumentLinks.Remove():" + ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadItems()
        Try
            ' Dropping the old list before querying means a failure never leaves stale rows from
            ' an earlier load mixed in.
            ClearCache()

            _Items = New List(Of Entities.DocumentLink)
            _loadFailed = False

            Dim result As DataSet = _session.Invoices.ExecuteSp("p_DocumentLinks_Get", CType(Nothing, SqlClient.SqlParameter()))
            ' An empty or missing result is not treated as a failure. The cache stays as an empty
            ' list and is not reloaded on the next access.
            If (result Is Nothing) Then Exit Sub
            If (result.Tables.Count = 0) Then Exit Sub

            For Each row As DataRow In result.Tables(0).Rows
                Dim Item As New Entities.DocumentLink()
                With Item
                    .Created = CDate(row("Created"))
                    .FileId = row("FileId")
                    .Id = row("Id")
                    .ObjectId = row("ObjectId")
                    .OwnerId = row("OwnerId")
                    .Tag = row("Tag").ToString()
                End With

                _Items.Add(Item)
            Next
        Catch ex As Exception
            _session.Exceptions.Report("Documentlinks.LoadItems():" + ex.Message, ex)
            ' Rows read before the error stay in _Items. The flag makes the next Add, Remove or
            ' Items call reload from scratch.
            _loadFailed = True
        End Try
    End Sub

    Sub ClearCache()
        If (Not _Items Is Nothing) Then
            _Items.Clear()
            ' Setting the list to Nothing, rather than only clearing it, makes the next access
            ' reload from the database.
            _Items = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Persists only; the item is not added to the cache, and a failure is reported but not
    ''' signalled to the caller.
    ''' </summary>
    Sub Save(Item As Entities.DocumentLink)
        TrySave(Item)
    End Sub

    ''' <summary>
    ''' Returns True only when p_DocumentLinks_Save2 completes without an exception. Add uses this
    ''' to decide whether to cache the item.
    ''' </summary>
    Private Function TrySave(Item As Entities.DocumentLink) As Boolean
        Try
            Dim sqlParams(4) As SqlClient.SqlParameter

            sqlParams(0) = New SqlClient.SqlParameter()
            With sqlParams(0)
                .DbType = DbType.Guid
                .ParameterName = "@Id"
                .Value = Item.Id
            End With

            sqlParams(1) = New SqlClient.SqlParameter()
            With sqlParams(1)
                .DbType = DbType.Guid
                .ParameterName = "@ObjectId"
                .Value = Item.ObjectId
            End With

            sqlParams(2) = New SqlClient.SqlParameter()
            With sqlParams(2)
                .DbType = DbType.Guid
                .ParameterName = "@FileId"
                .Value = Item.FileId
            End With

            sqlParams(3) = New SqlClient.SqlParameter()
            With sqlParams(3)
                .DbType = DbType.Guid
                .ParameterName = "@OwnerId"
                .Value = Item.OwnerId
            End With

            sqlParams(4) = New SqlClient.SqlParameter()
            With sqlParams(4)
                .DbType = DbType.String
                .ParameterName = "@Tag"
                .Value = Item.Tag
            End With

            _session.Invoices.ExecuteSp("p_DocumentLinks_Save2", sqlParams)
            Return True
        Catch ex As Exception
            _session.Exceptions.Report("documentLinks.Save():" + ex.Message, ex)
        End Try
        Return False
    End Function
End Class
