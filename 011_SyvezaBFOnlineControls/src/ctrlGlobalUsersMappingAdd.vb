''' <summary>
''' Maps a company database to the signed-in global user (GlobalUsers.AddMapping) for
''' frmGlobalUserMappingsAdd. The company's serial number and the local login are checked with
''' Users.CheckRemoteLogin first, so only a working login is stored.
''' </summary>
Public Class ctrlGlobalUsersMappingAdd
    Inherits UserControl

    Public Event onOK()
    Public Event onCancel()

    Private ReadOnly txtSerial As New TextBox
    Private ReadOnly txtUsername As New TextBox
    Private ReadOnly txtPassword As New TextBox With {.UseSystemPasswordChar = True}

    Public Sub New()
        Controls.Add(FieldTable.Build(("SERIALNUMBER", txtSerial), ("USERLOGIN", txtUsername), ("PASSWORD", txtPassword)))
        Controls.Add(FieldTable.ButtonRow(("CANCEL", Sub() RaiseEvent onCancel()), ("OK", AddressOf AddMapping)))
    End Sub

    ''' <summary>
    ''' Offers the company and user the program is signed in to.
    ''' </summary>
    Public Sub Initialize()
        If Session.Invoices.CurrentDatabase IsNot Nothing Then txtSerial.Text = Session.Invoices.CurrentDatabase.Serialnumber
        If Session.Users.CurrentUser IsNot Nothing Then txtUsername.Text = Session.Users.CurrentUser.UserLogin
    End Sub

    Private Sub AddMapping()
        If Not Session.Users.CheckRemoteLogin(txtSerial.Text.Trim, txtUsername.Text.Trim, txtPassword.Text) Then
            MessageBox.Show(Session.Translate.GetText("LOGIN_FAILED"), Session.Translate.GetText("ADD"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Session.GlobalUsers.AddMapping(txtSerial.Text.Trim, txtUsername.Text.Trim, txtPassword.Text)
        RaiseEvent onOK()
    End Sub
End Class
