''' <summary>
''' Controls and layout are defined in the designer partial class.
''' </summary>
Public Class frmFields

End Class
