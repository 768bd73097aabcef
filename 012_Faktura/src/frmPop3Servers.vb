''' <summary>
''' Form that hands initialization to its ctPop3 control and closes itself when Escape is pressed.
''' </summary>
Public Class frmPop3Servers
    Public Sub Initialize()
        ctPop3.Initialize()
    End Sub

    Private Sub frmPop3Servers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
