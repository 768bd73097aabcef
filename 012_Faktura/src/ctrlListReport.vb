''' <summary>
''' Designer-built control whose constructor only runs InitializeComponent.
''' </summary>
Public Class ctrlListReport
  Public Sub New()
    InitializeComponent()
  End Sub
End Class
