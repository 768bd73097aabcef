''' <summary>
''' Keeps the list's one column 10 pixels narrower than the list on each resize; parameterless
''' Initialize forwards Guid.Empty.
''' </summary>
Public Class ctrlWebLinks

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub lw_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.Resize
        ColName.Width = lw.Width - 10
    End Sub

    Public Sub Initialize()
        Initialize(Guid.Empty)
    End Sub

    Public Sub Initialize(ByVal FolderId As Guid)

    End Sub
End Class
