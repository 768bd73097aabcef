Imports System.IO

''' <summary>
''' Signs in a global user for frmGlobaluserLogin. The last login name is kept in globallogin.txt
''' (the file frmServerChange deletes) and offered again; a successful login raises
''' GlobalUsers.onGlobalUserChanged and onClose.
''' </summary>
Public Class ctrlGlobalUserLogin
    Inherits UserControl

    Public Event onClose()

    Friend ReadOnly txtUsername As New TextBox
    Friend ReadOnly txtPassword As New TextBox With {.UseSystemPasswordChar = True}

    Public Sub New()
        Controls.Add(FieldTable.Build(("USERLOGIN", txtUsername), ("PASSWORD", txtPassword)))
        Controls.Add(FieldTable.ButtonRow(("CANCEL", Sub() RaiseEvent onClose()), ("LOGIN", AddressOf Login)))
    End Sub

    Private ReadOnly Property LastLoginFile As String
        Get
            Return Path.Combine(Session.Documents.LocalUserAppDataPath, "globallogin.txt")
        End Get
    End Property

    Public Sub Initialize()
        If File.Exists(LastLoginFile) Then txtUsername.Text = File.ReadAllText(LastLoginFile).Trim
    End Sub

    Public Sub Login()
        If Session.GlobalUsers.Login(txtUsername.Text.Trim, txtPassword.Text) Is Nothing Then
            MessageBox.Show(Session.Translate.GetText("LOGIN_FAILED"), Session.Translate.GetText("LOGIN"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.SelectAll()
            Return
        End If
        File.WriteAllText(LastLoginFile, txtUsername.Text.Trim)
        RaiseEvent onClose()
    End Sub
End Class
