''' <summary>
''' Caches and saves travel expense records for a session through stored procedures. Items loads one
''' user's records once into a shared list, and RowtoItem turns each row into an entity. ClearCache
''' drops the list so that the next Items call reloads it. Save writes one record; a new record
''' first takes its number from PeekNextNumber and joins the loaded list. The list is filled for
''' whichever user first calls Items, and later users get that same list until ClearCache runs.
''' </summary>
Public Class Travel
    Private _Items As List(Of Entities.TravelExpence)
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' An empty Id marks a new record. It gets a fresh Id and the next number, and joins the cache,
    ''' if loaded, before the save runs. Existing records are sent as they are.
    ''' </summary>
    Public Sub Save(Item As Entities.TravelExpence)
        If Item.Id = Guid.Empty Then
            Item.Id = Guid.NewGuid
            Item.Number = PeekNextNumber(Item.User)
            If Not _Items Is Nothing Then _Items.Add(Item)
        End If

        Dim params As New List(Of Entities.QueryParameter)
        params.Add(New Entities.QueryParameter("@Id", DbType.Guid, Item.Id))
        params.Add(New Entities.QueryParameter("@Number", DbType.Int32, Item.Number))
        params.Add(New Entities.QueryParameter("@UserId", DbType.Guid, Item.User.Id))
        params.Add(New Entities.QueryParameter("@Description", DbType.String, Item.Description))
        params.Add(New Entities.QueryParameter("@Owner", DbType.Guid, Item.Owner))
        params.Add(New Entities.QueryParameter("@Status", DbType.Int32, Item.Status))
        params.Add(New Entities.QueryParameter("@CloseDate", DbType.DateTime, Item.CloseDate))
        ' The result is created only to run the procedure and is disposed at once; nothing is read
        ' from it.
        Dim dr As New Entities.DataResult("p_Travel_Save", params, Entities.QueryDestination.Local, _session)
        dr.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the shared list itself, so callers see records that Save adds later and lose its
    ''' contents when ClearCache runs.
    ''' </summary>
    Public Function Items(User As Entities.User) As List(Of Entities.TravelExpence)
        If _Items Is Nothing Then LoadItems(User)
        Return _Items
    End Function

    Private Sub LoadItems(User As Entities.User)
        ClearCache()
        _Items = New List(Of Entities.TravelExpence)

        Dim params As New List(Of Entities.QueryParameter)
        params.Add(New Entities.QueryParameter("@UserId", DbType.Guid, User.Id))
        Dim dr As New Entities.DataResult("p_Travel_GetItems", params, Entities.QueryDestination.Local, _session)

        If dr.RowCount > 0 Then
            For Each Row As DataRow In dr.Rows
                _Items.Add(RowtoItem(Row))
            Next
        End If
        dr.Dispose()
    End Sub

    Private Function RowtoItem(row As DataRow) As Entities.TravelExpence
        Dim item As New Entities.TravelExpence(_session)

        ' A null close date leaves the entity's default value. Description goes through ToString,
        ' so a null there becomes an empty string; the other columns are assigned as they come.
        If Not row("CloseDate").Equals(DBNull.Value) Then
            item.CloseDate = row("CloseDate")
        End If
        item.Created = row("Created")
        item.Description = row("Description").ToString
        item.Id = row("Id")
        item.Number = row("Number")
        item.Owner = row("Owner")
        item.Status = row("Status")
        item.UserId = row("UserId")
        item.TotalAmount = row("TotalAmount")

        Return item
    End Function

    Public Sub ClearCache()
        If Not _Items Is Nothing Then
            ' Clearing before dropping the reference also empties any list a caller got earlier
            ' from Items.
            _Items.Clear()
            _Items = Nothing
        End If
    End Sub

    Public Function PeekNextNumber(User As Entities.User) As Integer
        Dim params As New List(Of Entities.QueryParameter)
        params.Add(New Entities.QueryParameter("@UserId", DbType.Guid, User.Id))
        Dim dr As New Entities.DataResult("p_Travel_PeekNextNumber", params, Entities.QueryDestination.Local, _session)
        ' Only the Number column of the first row is read.
        PeekNextNumber = dr.FirstRow("Number")
        dr.Dispose()
    End Function

End Class
