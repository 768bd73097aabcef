''' <summary>
''' Dialog that collects a note before a deletion and exposes it through noteText. Recheck enables
''' OK only while the trimmed note has at least minSize characters, and shows a green or red
''' counter. It runs in Initialize, on every text change and on every key press.
''' </summary>
Public Class frmDeleteNote
	''' <summary>
	''' Declared As Object, but Recheck compares it as a number and appends it as text.
	''' </summary>
	Dim minSize As Object = 5
	Sub Initialize()
		Me.Text = Syveza.SharedSession.Session.Translate.GetText("DELETE_ADD_NOTE")
		btnOK.Text = Syveza.SharedSession.Session.Translate.GetText("OK")
		btnCancel.Text = Syveza.SharedSession.Session.Translate.GetText("CANCEL")
		lblDeleteNote.Text = Syveza.SharedSession.Session.Translate.GetText("DELETE_ADD_NOTE_MSG")
		Recheck()
	End Sub
	Public ReadOnly Property noteText() As String
		Get
			Return txtNote.Text
		End Get
	End Property
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
		Recheck()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub frmDeleteNote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
			Me.Close()
		End If
		Recheck()
	End Sub
	Private Sub Recheck()
		' Whitespace does not count. For example, "  abc  " trims to 3 characters, which is below
		' 5, so OK is disabled and the counter reads 3/5 in red.
		If Me.txtNote.Text.Trim().Length >= minSize Then
			btnOK.Enabled = True
			count.ForeColor = Color.Green
		Else
			btnOK.Enabled = False
			count.ForeColor = Color.Red
		End If
		count.Visible = True
		count.Text = CStr(Me.txtNote.Text.Trim().Length) & "/" & minSize
	End Sub
End Class
