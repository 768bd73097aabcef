Imports System.Windows.Forms

''' <summary>
''' Sets a new password for the user passed to Initialize and tells the host the outcome through
''' onOK or onCancel; Initialize must run before OK or Enter, because ChangePassword reads _User.Id.
''' </summary>
Public Class ctrlChangeUserPassword
    Private _User As Syveza.Entities.User
    Public Event onCancel()
    Public Event onOK()

    Public Sub Initialize(
                User As Syveza.Entities.User)

        _User = User
        SetCaptions()
    End Sub

    Private Sub SetCaptions()
        ' Captions are looked up by key in the session's translation table, so they follow the
        ' session language.
        lblPwd1.Text = SharedSession.Session.Translate.GetText("NEWPASSWORD")
        lblPwd2.Text = SharedSession.Session.Translate.GetText("REPEATPASSWORD")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
        Handles btnCancel.Click

        RaiseEvent onCancel()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) _
        Handles btnOK.Click

        ChangePassword()
    End Sub

    ''' <summary>
    ''' Both boxes are trimmed before every step, so " abc" and "abc" count as equal, and the
    ''' trimmed text is what gets validated and hashed. A mismatch or a failed complexity check only
    ''' shows a message and leaves the control open for another try.
    ''' </summary>
    Private Sub ChangePassword()
        ' Проверяем соответствие пароля установленным параметрам сложности
        If pwd1.Text.Trim() <> pwd2.Text.Trim() Then
            MessageBox.Show(SharedSession.Session.Translate.GetText("PWD_IDENTICAL"), SharedSession.Session.Translate.GetText("PWD_WEAK"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim res = SharedSession.Session.ApiClient.ValidatePasswordComplexity(pwd1.Text.Trim())
            If Not res.IsValid Then
                MessageBox.Show(SharedSession.Session.Translate.GetPasswordValidationText(res.ValidationMessages),
                    SharedSession.Session.Translate.GetText("PWD_WEAK"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The stored value is the MD5 result from the session's Crypto helper, computed
                ' over the trimmed text.
                Dim passwordMD = SharedSession.Session.Crypto.MD5(pwd1.Text.Trim())
                Dim SQL As String = "UPDATE Usernames set password='" &
                    passwordMD & "' where id ='" & _User.Id.ToString() & "'"
                SharedSession.Session.Invoices.ExecuteSQL(SQL)
                ' Raised only after ExecuteSQL has returned, so the host can close the control
                ' knowing the update ran.
                RaiseEvent onOK()
            End If
        End If
    End Sub

    Private Sub pwd2_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles pwd2.KeyDown
        ' Pressing Enter in the repeat box runs the same path as the OK button.
        If e.KeyCode = Keys.Enter Then ChangePassword()
    End Sub
End Class
