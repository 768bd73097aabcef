''' <summary>
''' Shows the SelUser list and hands the picked user back through SelectedUser, with DialogResult
''' Yes. Cancel or Escape gives DialogResult No and leaves SelectedUser as Nothing. Both the OK
''' button and the control's onUserSeleted event go through SetSelected, and only when the control
''' has a user selected.
''' </summary>
Public Class frmSelectUser

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub frmSelectUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
        If e.KeyCode = Keys.F1 Then
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' With no user selected, OK does nothing and the dialog stays open.
        If Not SelUser.SelectedUser Is Nothing Then
            SetSelected()
        End If
    End Sub

    ''' <summary>
    ''' Stays Nothing unless SetSelected ran, so callers should read it only after a Yes result.
    ''' </summary>
    Private _SelectedUser As Syveza.Entities.User = Nothing
    Public ReadOnly Property SelectedUser As Syveza.Entities.User
        Get
            Return _SelectedUser
        End Get
    End Property

    Private Sub SetSelected()
        ' The user is stored before DialogResult is set, because setting DialogResult ends a modal
        ' dialog and the caller then reads SelectedUser.
        _SelectedUser = SelUser.SelectedUser
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub SelUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelUser.Load
        ' The list is filled only once the control itself has loaded.
        SelUser.ShowUsers()
    End Sub

    Private Sub SelUser_onUserSeleted() Handles SelUser.onUserSeleted
        If Not SelUser.SelectedUser Is Nothing Then
            SetSelected()
        End If
    End Sub

    Private Sub frmSelectUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = SharedSession.Session.Translate.GetText("SELECT_USER")

        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub
End Class
