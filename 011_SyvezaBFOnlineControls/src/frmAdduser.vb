''' <summary>
''' Collects a new user through one of two user-entry controls, chosen by the
''' SEND_CREATE_USER_NOTIFICATION key, and reports the outcome through DialogResult. Initialize must
''' run after construction to do the license check and to initialize and show the chosen control.
''' The User property reads the same key to return that control's NewUser.
''' </summary>
Public Class frmAdduser

    Public Sub New()
        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
    End Sub

    Public Sub Initialize()
        ' With MaxUsers of 10 and 10 existing users the warning shows; execution then continues
        ' past Close through the rest of Initialize.
        If SharedSession.Session.Users.Items.Count >= SharedSession.Session.Configuration.MaxUsers Then
            MessageBox.Show("You license only permits " & SharedSession.Session.Configuration.MaxUsers.ToString & " users.", "License violation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
        End If

        If SharedSession.Session.Configuration.GetKeyValue("SEND_CREATE_USER_NOTIFICATION") = "1" Then
            ctUserWithEmail.Initialize()
            ctUserWithEmail.Visible = True
            ctUser.Visible = False
        Else
            ctUser.Initialize()
            ctUserWithEmail.Visible = False
            ctUser.Visible = True
        End If


        Text = SharedSession.Session.Translate.GetText("NEW_USER")
        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub ctUser_onCancel() Handles ctUser.onCancel, ctUserWithEmail.onCancel
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public ReadOnly Property User() As Syveza.Entities.User
        Get
            ' The key is read again here, so it must be unchanged since Initialize, or the hidden
            ' control's NewUser is returned.
            Dim opt As Boolean = SharedSession.Session.Configuration.GetKeyValue("SEND_CREATE_USER_NOTIFICATION") = "1"

            If opt Then Return ctUserWithEmail.NewUser
            Return ctUser.NewUser

        End Get
    End Property

    Private Sub ctUser_onOK() Handles ctUser.onOK, ctUserWithEmail.onOK
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAdduser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

End Class
