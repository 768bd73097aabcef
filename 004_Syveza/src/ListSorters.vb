''' <summary>
''' Hands out one Listsorter per view name, matched on the trimmed upper-case name, and creates and
''' caches an empty one on the first request.
''' </summary>
Public Class ListSorters
    Dim _Items As New Hashtable
    Public Function GetByView(ByVal Name As String) As Entities.Listsorter
        Name = Name.ToUpper.Trim
        If _Items.ContainsKey(Name) Then
            Return _Items.Item(Name)
        Else
            Dim ls As New Entities.Listsorter
            ls.Viewname = Name
            _Items.Add(Name, ls)
            Return ls
        End If
    End Function
    Public Sub ClearCache()
        _Items.Clear()
    End Sub
End Class
