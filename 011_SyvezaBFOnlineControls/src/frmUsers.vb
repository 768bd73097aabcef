''' <summary>
''' Shows the users window with its title and close-button text taken from the shared session's
''' translations. Escape or the close button closes it, and F1 opens help keyed by the form's name.
''' </summary>
Public Class frmUsers

    Private Sub frmUsers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub frmUsers_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With SharedSession.Session.Translate
            Me.Text = .GetText("USERS")
            btnClose.Text = .GetText("CLOSE")
        End With
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
