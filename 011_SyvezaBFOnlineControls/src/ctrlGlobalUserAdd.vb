''' <summary>
''' Creates a global user account (GlobalUsers.Add) for frmGlobalUserAdd. A login or e-mail already
''' taken, a blank field or two different passwords stop it with a message; onClose is raised after
''' the account is made, or on Cancel.
''' </summary>
Public Class ctrlGlobalUserAdd
    Inherits UserControl

    Public Event onClose()

    Private ReadOnly txtLogin As New TextBox
    Private ReadOnly txtName As New TextBox
    Private ReadOnly txtEmail As New TextBox
    Private ReadOnly pwd1 As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly pwd2 As New TextBox With {.UseSystemPasswordChar = True}

    Public Sub New()
        Controls.Add(FieldTable.Build(("USERLOGIN", txtLogin), ("NAME", txtName), ("EMAIL", txtEmail), ("PASSWORD", pwd1), ("PASSWORD", pwd2)))
        Controls.Add(FieldTable.ButtonRow(("CANCEL", Sub() RaiseEvent onClose()), ("OK", AddressOf CreateUser)))
    End Sub

    Private Sub CreateUser()
        Dim message As String = Nothing
        If txtLogin.Text.Trim = "" OrElse txtName.Text.Trim = "" OrElse txtEmail.Text.Trim = "" OrElse pwd1.Text = "" Then
            message = "MUST_FILL"
        ElseIf pwd1.Text <> pwd2.Text Then
            message = "PWD_IDENTICAL"
        ElseIf Session.GlobalUsers.Exists(txtLogin.Text.Trim) Then
            message = "USERLOGIN_EXISTS"
        ElseIf Session.GlobalUsers.EmailExists(txtEmail.Text.Trim) Then
            message = "EMAIL_EXISTS"
        ElseIf Not Session.GlobalUsers.Add(Guid.NewGuid, txtLogin.Text.Trim, pwd1.Text, txtEmail.Text.Trim, txtName.Text.Trim) Then
            message = "ERRORS"
        End If
        If message IsNot Nothing Then
            MessageBox.Show(Session.Translate.GetText(message), Session.Translate.GetText("ADD"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            RaiseEvent onClose()
        End If
    End Sub
End Class
