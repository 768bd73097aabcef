' Caches menu items in a Hashtable keyed by Id and serves them one at a time, as a sorted list, or
' as the sorted children of one parent. Each reader loads the table when it is empty, so a load
' that returns no rows is repeated on every call. ClearCache empties the table to force a reload.
Imports Syveza.Entities
Public Class TreeMenuItems
    Private _Items As New Hashtable
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Function Item(Id As Guid) As Entities.TreeMenuItem
        If _Items.Count = 0 Then LoadItems()

        If Not _Items.ContainsKey(Id) Then
            ' A missing Id is reported with a fresh exception and gives Nothing.
            _session.Exceptions.Report("TreeMenuItems.Item(" & Id.ToString & ") does not exist!", New Exception)
            Return Nothing
        Else
            Return _Items.Item(Id)
        End If
    End Function

    Public Sub ClearCache()
        _Items.Clear()
    End Sub

    Public Function ItemExists(id As Guid) As Boolean
        If _Items.Count = 0 Then LoadItems()

        If Not _Items.ContainsKey(id) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub LoadItems()
        ' Any error, including a repeated Id in Hashtable.Add, is reported and stops the load,
        ' leaving the rows already added.
        Try
            _session.Invoices.DebugMessage("TreeMenuItems.LoadItems()", "")
            Dim dr As New Entities.DataResult("p_getMenuItems", _session)
            If dr.HasData Then
                For Each row As DataRow In dr.Rows
                    Dim item As New Entities.TreeMenuItem(row, _session)
                    _Items.Add(item.Id, item)
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("TreeMenuItems.LoadItems():" & ex.Message, ex)
        End Try
    End Sub

    Public Function AsCollection(GetOnlyRoot As Boolean) As List(Of Entities.TreeMenuItem)
        If _Items.Count = 0 Then LoadItems()
        Dim result As New List(Of Entities.TreeMenuItem)
        For Each key As Object In _Items.Keys
            Dim m As Entities.TreeMenuItem = _Items(key)
            ' With GetOnlyRoot False every item is kept; with True, only items with an empty
            ' Parent are kept.
            If m.Parent = Guid.Empty Or Not GetOnlyRoot Then result.Add(_Items(key))
        Next
        result.Sort(AddressOf Comparer)
        Return result
    End Function

    Public Function Submenues(ParentId As Guid) As List(Of Entities.TreeMenuItem)
        Dim result As New List(Of Entities.TreeMenuItem)
        ' Filters the full list, so it loads on demand through AsCollection.
        For Each menu As Entities.TreeMenuItem In AsCollection(False)
            If menu.Parent = ParentId Then result.Add(menu)
        Next
        result.Sort(AddressOf Comparer)
        Return result
    End Function

    Private Function Comparer(x As Entities.TreeMenuItem, y As Entities.TreeMenuItem) As Integer
        ' Orders by SortOrder ascending. List.Sort is not stable, so items with equal values may
        ' come in any order.
        Return x.SortOrder.CompareTo(y.SortOrder)
    End Function

End Class
