''' <summary>
''' Changes the signed-in global user's password: the old one must match, the new one is typed
''' twice, and GlobalUsers.Save stores its MD5 hash as GlobalUsers.Login compares it.
''' </summary>
Public Class frmGlobalUserChangePassword
    Inherits Form

    Private ReadOnly pwdOld As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly pwd1 As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly pwd2 As New TextBox With {.UseSystemPasswordChar = True}

    Public Sub Initialize()
        Text = Session.Translate.GetText("CHANGE_PWD")
        Size = New Size(400, 200)
        StartPosition = FormStartPosition.CenterParent
        ' Both new-password boxes use the same PASSWORD caption.
        Controls.Add(FieldTable.Build(("PASSWORD_OLD", pwdOld), ("PASSWORD", pwd1), ("PASSWORD", pwd2)))
        Controls.Add(FieldTable.ButtonRow(("CANCEL", AddressOf Close), ("OK", AddressOf ChangePassword)))
    End Sub

    Private Sub ChangePassword()
        Dim user = Session.GlobalUsers.Current
        ' No signed-in global user also gives the wrong-password message. The hash comparison
        ' ignores case, so stored hex in either case matches.
        If user Is Nothing OrElse Not String.Equals(Session.Crypto.MD5(pwdOld.Text), user.Password, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show(Session.Translate.GetText("PWD_WRONG"), Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf pwd1.Text = "" OrElse pwd1.Text <> pwd2.Text Then
            MessageBox.Show(Session.Translate.GetText("PWD_IDENTICAL"), Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Only the hash of the new password is stored on the user.
            user.Password = Session.Crypto.MD5(pwd1.Text)
            Session.GlobalUsers.Save(user)
            ' Setting DialogResult closes the modal form with OK.
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
