''' <summary>
''' Window for the database explorer (ctrlDbExplorer).
''' </summary>
Public Class frmDbExplorer
    Inherits Form

    Friend WithEvents ct As New ctrlDbExplorer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Db Explorer"
        Size = New Size(400, 600)
        Controls.Add(ct)
    End Sub

    Public Sub Initialize()
        ct.Initialize()
    End Sub
End Class
