''' <summary>
''' An entry of a ComboBox: the list shows Text and the caller keeps the entry's value in Tag.
''' </summary>
Public Class ComboListItem
    Public Property Tag As Object
    Public Property Text As String = ""

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
