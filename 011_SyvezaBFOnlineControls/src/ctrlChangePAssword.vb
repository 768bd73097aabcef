''' <summary>
''' Windows Forms control that lets the signed-in user set a new password. Initialize must run
''' first: it fills the translated captions and the login box, and when forced it disables Cancel.
''' The OK button, or Enter in the repeat box, runs ChangePassword. That method checks the two
''' entries match and passes the server's complexity check, then writes an MD5 value to the
''' Usernames row, clears its ChangePassword flag, updates the session password and raises onOk.
''' Cancel only raises onCancel.
''' </summary>
Public NotInheritable Class ctrlChangePAssword
    Private Force As Boolean

    Public Event onCancel()
    Public Event onOk()

    Private Sub btnCancel_Click(ByVal Sender As Object, ByVal Argument As System.EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub btnOk_Click(ByVal Sender As Object, ByVal Argument As System.EventArgs) Handles btnOk.Click
        ChangePassword()
    End Sub

    Private Sub p2_KeyDown(ByVal Sender As Object, ByVal Argument As System.Windows.Forms.KeyEventArgs) Handles p2.KeyDown
        If Argument.KeyCode = Keys.Enter Then ChangePassword()
    End Sub

    Private Sub ChangePassword()
        Dim password1 As String = p1.Text.Trim
        Dim password2 As String = p2.Text.Trim

        ' A mismatch shows a message, clears both boxes and stores nothing.
        If p1.Text <> p2.Text Then
            MessageBox.Show(SharedSession.Session.Translate.GetText("PWD_IDENTICAL"), SharedSession.Session.Translate.GetText("PWD_WEAK"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            p1.Text = ""
            p2.Text = ""
            Return
        End If

        Dim ValidationResult As Syveza.BFOnline.Library.DTO.ValidationResult = SharedSession.Session.ApiClient.ValidatePasswordComplexity(p1.Text.Trim())
        ' Both the server complexity result and equality of the trimmed entries are required;
        ' otherwise the server's validation messages are shown and both boxes are cleared.
        If ValidationResult.IsValid AndAlso password1 = password2 Then
            Dim MD5l As Object = SharedSession.Session.Crypto.MD5(password1.Trim())
            Dim login As String = SharedSession.Session.Users.CurrentUser.UserInfo.Login
            ' Doubling single quotes keeps the login inside the quoted SQL literal, e.g. O'Neil
            ' becomes O''Neil.
            If login IsNot Nothing Then login = login.Replace("'", "''")
            Dim SQL As String = "UPDATE Usernames set ChangePassword=0, password='" & MD5l & "' where userlogin = '" & login & "'"
            SharedSession.Session.Invoices.ExecuteSQL(SQL)
            ' The session password is updated only after the UPDATE statement has run.
            SharedSession.Session.Users.Password = password1
            MessageBox.Show(SharedSession.Session.Translate.GetText("PASSWORD_SAVED"), SharedSession.Session.Translate.GetText("CHANGE_PWD"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            RaiseEvent onOk()
            Return
        Else
            MessageBox.Show(SharedSession.Session.Translate.GetPasswordValidationText(ValidationResult.ValidationMessages), SharedSession.Session.Translate.GetText("PWD_WEAK"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            p1.Text = ""
            p2.Text = ""
        End If
    End Sub

    Public Sub Initialize(ByVal Force As Boolean)
        Me.Force = Force
        ' When forced, the disabled Cancel button cannot raise onCancel.
        btnCancel.Enabled = Not Force

        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        lblOldPassword.Text = SharedSession.Session.Translate.GetText("PASSWORD") & ":"
        lblP1.Text = SharedSession.Session.Translate.GetText("NEWPASSWORD") & ":"
        lblP2.Text = SharedSession.Session.Translate.GetText("REPEATPASSWORD") & ":"
        lblUser.Text = SharedSession.Session.Translate.GetText("USERLOGIN") & ":"
        txtUSer.Text = SharedSession.Session.Users.CurrentUser.UserInfo.Login
    End Sub
End Class
