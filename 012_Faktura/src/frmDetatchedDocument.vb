''' <summary>
''' The invoice's document in a window of its own; it shows what Invoices.ShowDocument sends. Closing
''' it hides it, so the same window is shown again on the next detach.
''' </summary>
Public Class frmDetatchedDocument
    Inherits Form

    Friend WithEvents ctDoc As New Syveza.BFOnline.Controls.ctrlDocument With {.Dock = DockStyle.Fill}
    Private _Initialized As Boolean = False

    Public Sub New()
        Text = "Document"
        Size = New Size(800, 900)
        Controls.Add(ctDoc)
    End Sub

    Public Sub Initialize()
        ctDoc.Displaymode = Syveza.BFOnline.Controls.DisplayMode.ExtraScreen
        If Not _Initialized Then ctDoc.Initialize(Guid.NewGuid)
        _Initialized = True
    End Sub

    Private Sub frmDetatchedDocument_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
