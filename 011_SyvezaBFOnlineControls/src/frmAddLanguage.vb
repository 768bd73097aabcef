''' <summary>
''' Lets the user register a new language from a key and a display name. On load it fills the
''' caption, labels and buttons with translated text. Escape closes the form and F1 opens help keyed
''' on the form's name. OK trims both fields and passes them to Session.Translate.AddLanguage,
''' closing only when that returns True and otherwise warning with a message box.
''' </summary>
Public Class frmAddLanguage
    Private Sub frmAddLanguage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

        If e.KeyCode = Keys.F1 Then
            Session.AppHelp.Displayhelp(Me.Name)
        End If

    End Sub

    Private Sub frmAddLanguage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Session.Translate.GetText("NEW_LANGUAGE")
        lblKey.Text = Session.Translate.GetText("NEW_LANGUAGE_KEY")
        lblName.Text = Session.Translate.GetText("NEW_LANGUAGE_NAME")
        btnOk.Text = Session.Translate.GetText("OK")
        btnCancel.Text = Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' If either trimmed field is blank, the click does nothing and shows no message, so the
        ' form stays open.
        If txtKey.Text.Trim() <> "" And txtLanguageName.Text.Trim() <> "" Then
            If Session.Translate.AddLanguage(txtKey.Text.Trim(), txtLanguageName.Text.Trim()) Then
                Me.Close()
            Else
                MessageBox.Show(Session.Translate.GetText("ERR_LANGUAGE_NOT_CREATED"), Session.Translate.GetText("NEW_LANGUAGE"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If
    End Sub
End Class
