''' <summary>
''' Dialog that hosts the ctPassword control for one user. Initialize sets the translated title and
''' passes the user to the control. The control's onOK and onCancel events close the form with the
''' matching DialogResult. Escape closes the form, and F1 opens help keyed by the form name.
''' </summary>
Public Class frmChangeUserPassword
	Sub Initialize(ByVal User As Syveza.Entities.User)
		Me.Text = Syveza.SharedSession.Session.Translate.GetText("CHANGE_PWD")
		ctPassword.Initialize(User)
	End Sub

	Private Sub frmChangeUserPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If (e.KeyCode = Keys.Escape) Then
			Me.Close()
		End If

		If (e.KeyCode = Keys.F1) Then
			Syveza.SharedSession.Session.AppHelp.Displayhelp(Me.Name)
		End If
	End Sub

	Private Sub ctPassword_onCancel() Handles ctPassword.onCancel
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub ctPassword_onOK() Handles ctPassword.onOK
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
End Class
