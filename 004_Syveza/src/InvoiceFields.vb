''' <summary>
''' Caches invoice edit-field definitions from p_GetEditColumns in a two-level Hashtable: the outer
''' table maps an upper-cased view name to an inner table of fields keyed by Id. Item and Fields
''' load the cache lazily whenever it is empty, and ClearCache empties it so that the next lookup
''' queries again. Fields returns a view's fields ordered through Comparer by SortOrder.
''' </summary>
Public Class InvoiceFields
    Private _Items As Hashtable
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _Items = New Hashtable
        _session = ses
    End Sub

    Public Function Item(ByVal Id As Guid, ByVal ViewName As String) As Entities.InvoiceField
        ' If p_GetEditColumns returns nothing, the cache stays empty and every later call queries
        ' again.
        If _Items.Count = 0 Then
            LoadItems()
        End If

        If _Items.ContainsKey(ViewName.ToUpper) Then
            Return CType(CType(_Items.Item(ViewName.ToUpper), Hashtable).Item(Id), Entities.InvoiceField)
        Else
            Return Nothing
        End If
    End Function

    Private Sub LoadItems()
        Dim ds As New Entities.DataResult("p_GetEditColumns", _session)
        If ds.HasData Then
            For Each row As DataRow In ds.Rows
                Dim ivField As New Entities.InvoiceField(row, _session)
                If _Items.ContainsKey(row("viewname").ToString.ToUpper) = False Then
                    _Items.Add(row("viewname").ToString.ToUpper, New Hashtable)
                End If
                Try
                    With CType(_Items.Item(row("viewname").ToString.ToUpper), Hashtable)
                        ' A repeated Id within a view keeps the first row, and an error is
                        ' reported per row, so the loop carries on to the rest.
                        If Not .ContainsKey(ivField.Id) Then .Add(ivField.Id, ivField)
                    End With
                Catch ex As Exception
                    _session.Exceptions.Report("Invoicefields.LoadItems():" & ex.Message, ex)
                End Try
            Next
        End If
    End Sub

    Public Sub ClearCache()
        _Items.Clear()
    End Sub

    Public Function Fields(ByVal Viewname As String) As List(Of Entities.InvoiceField)
        If _Items.Count = 0 Then
            LoadItems()
        End If

        Dim List As New List(Of Entities.InvoiceField)
        ' A Hashtable indexer returns Nothing for a missing key, so an unknown view gives an empty
        ' list.
        Dim viewFields As Hashtable = CType(_Items.Item(Viewname.ToUpper), Hashtable)

        If viewFields IsNot Nothing Then
            For Each key As Object In viewFields.Keys
                List.Add(CType(viewFields.Item(key), Entities.InvoiceField))
            Next
        End If

        List.Sort(AddressOf Comparer)
        Return List
    End Function


    Public Function Comparer(ByVal x As Entities.InvoiceField, ByVal y As Entities.InvoiceField) As Integer
        Return x.SortOrder.CompareTo(y.SortOrder)
    End Function

End Class
