''' <summary>
''' Window for the debug messages and timings (ctrldebug).
''' </summary>
Public Class frmDebug
    Inherits Form

    Friend WithEvents ct As New ctrldebug With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Debug messages"
        Size = New Size(800, 500)
        Controls.Add(ct)
    End Sub

    Public Sub Initialize()
        ct.Initialize()
    End Sub

    Private Sub frmDebug_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ct.RemoveHandlers()
    End Sub
End Class
