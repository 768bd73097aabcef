''' <summary>
''' One column a search list hands back: the value read from the list's FromColumnName goes into the
''' invoice column toColumnName.
''' </summary>
Public Class SearchListReturnColumn
    Public Property FromColumnName As String = ""
    Public Property toColumnName As String = ""
    Public Property Value As Object = ""
End Class
