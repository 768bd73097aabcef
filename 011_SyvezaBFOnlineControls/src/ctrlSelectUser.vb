' Lists users from the shared session in a list view and tracks which one is selected. ShowUsers
' fills the list and sets the column captions, and each selection change stores the selected
' item's tagged User in _SelUser, which SelectedUser exposes. A double-click or Enter raises
' onUserSeleted only while a user is held.
Imports Syveza.Entities

Public Class ctrlSelectUser
    Private _SelUser As User = Nothing

    Public Sub ShowUsers()
        ShowUsers(False)
        SetCaptions()
    End Sub

    Public Sub ShowUsers(ByVal EncludingDisabledUsers As Boolean)
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        SetCaptions()

        lw.Items.Clear()

        For Each fUser As User In SharedSession.Session.Users.Items
            Dim Populate As Boolean = False
            ' Only one of these two tests can pass: True keeps only disabled users and False keeps
            ' only enabled ones, so no call lists both.
            If EncludingDisabledUsers And Not fUser.Enabled Then Populate = True
            If Not EncludingDisabledUsers And fUser.Enabled Then Populate = True

            ' Service users are listed only when the current login is "syveza", and every other
            ' login sees only non-service users.
            If Populate And (SharedSession.Session.Users.CurrentUser.UserInfo.Login = "syveza" Or Not fUser.ServiceUser) Then
                Dim li As ListViewItem = lw.Items.Add(fUser.DisplayName)
                li.SubItems.Add(fUser.login)
                li.Tag = fUser
                li.StateImageIndex = 0
                li.ImageIndex = 0
            End If
        Next
    End Sub

    Private Sub SetCaptions()
        lw.Columns.Item(0).Text = SharedSession.Session.Translate.GetText("NAME")
        lw.Columns.Item(1).Text = SharedSession.Session.Translate.GetText("USERLOGIN")
    End Sub

    Public ReadOnly Property SelectedUser() As Syveza.Entities.User
        Get
            Return _SelUser
        End Get
    End Property

    Private Sub lw_DoubleClick(sender As Object, e As EventArgs) Handles lw.DoubleClick
        If Not _SelUser Is Nothing Then
            RaiseEvent onUserSeleted()
        End If
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not _SelUser Is Nothing Then
                RaiseEvent onUserSeleted()
            End If
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lw.SelectedIndexChanged
        Try
            ' With nothing selected, SelectedItems(0) throws, and the catch turns that into a
            ' cleared selection.
            _SelUser = CType(lw.SelectedItems(0).Tag, Syveza.Entities.User)
        Catch ex As Exception
            _SelUser = Nothing
        End Try
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Then lw.Focus()
    End Sub

    Public Event onUserSeleted()
End Class
