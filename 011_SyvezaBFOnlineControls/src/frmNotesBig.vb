''' <summary>
''' Closes the window when Escape is pressed.
''' </summary>
Public Class frmNotesBig

    Private Sub frmNotesBig_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
