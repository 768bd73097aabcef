''' <summary>
''' Dialog that hosts ctlDeclineNote for one document and display mode. The control's onOK and
''' onCancel events, and the Escape key, only set DialogResult. For a form shown with ShowDialog,
''' setting it ends the modal loop and hides the form. F1 opens help keyed by the form name.
''' </summary>
Public Class frmDeclineNote
	Sub Initialize(ByVal DocumentId As Guid, ByVal Mode As Syveza.DeclineNoteDisplayMode)
		ctlDeclineNote.Initialize(DocumentId, Mode)
		Me.Text = Syveza.SharedSession.Session.Translate.GetText("DECLINE_NOTE")
	End Sub

	Private Sub frmDeclineNote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If (e.KeyCode = Keys.Escape) Then
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
		End If

		If (e.KeyCode = Keys.F1) Then
			Syveza.SharedSession.Session.AppHelp.Displayhelp(Me.Name)
		End If
	End Sub

	Private Sub ctlDeclineNote_onCancel() Handles ctlDeclineNote.onCancel
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub ctlDeclineNote_onOK() Handles ctlDeclineNote.onOK
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub
End Class
