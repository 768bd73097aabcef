' Lists every access-control user group as a checkable item and keeps the edited user's
' memberships in step with the ticks. Initialize must run first: it stores the user, reads the
' NovemberFirst settings, fills the list and then ticks the groups the user already holds. Each
' tick or untick reaches lw_ItemCheck, which joins or leaves the group and then asks the API
' client to validate membership. Selecting an item shows its description in a panel.
Imports Syveza.Entities

Public Class ctrlGroupSelector

    Private _User As User = Nothing

    ''' <summary>
    ''' Set in InitNovemberFirst; when False, LoadGroups hides both NovemberFirst groups and
    ''' lw_ItemCheck skips its access checks.
    ''' </summary>
    Private _usesNF As Boolean = False
    Private _nfAdminGroup As String
    Private _nfPaymentGroup As String

    ''' <summary>
    ''' True while CheckGroups ticks the groups already held; while True, lw_ItemCheck skips the
    ''' payment-group access checks.
    ''' </summary>
    Private _Init As Boolean = True

    ''' <summary>
    ''' Order matters: LoadGroups reads the NovemberFirst fields, and CheckGroups needs the filled
    ''' list.
    ''' </summary>
    Public Sub Initialize(User As User)
        _User = User
        InitNovemberFirst()
        LoadGroups()
        CheckGroups()
    End Sub

    Private Sub InitNovemberFirst()
        _usesNF = SharedSession.Session.Users.CustomerUsesNovemberFirst
        _nfAdminGroup = SharedSession.Session.Configuration.GetKeyValue("NovemberFirst_AdminGroup")
        _nfPaymentGroup = SharedSession.Session.Configuration.GetKeyValue("NovemberFirst_PaymentGroup")
    End Sub

    Private Sub CheckGroups()
        For Each group As Usergroup In _User.Groups
            Dim lvitem As ListViewItem = GetItem(group.Name)
            If Not lvitem Is Nothing Then
                ' Reset before each tick because lw_ItemCheck clears _Init when it joins a group.
                ' Each tick raises ItemCheck at once, so JoinGroup and ValidateGroupMembership
                ' also run for groups already held.
                _Init = True
                lvitem.Checked = True
            End If
        Next
        _Init = False
    End Sub

    Private Function GetItem(Groupname As String) As ListViewItem
        For Each Item As ListViewItem In lw.Items
            ' Exact, case-sensitive match on the shown name; a held group that LoadGroups hid gets
            ' Nothing and stays unticked.
            If Item.Text = Groupname Then
                Return Item
            End If
        Next
        Return Nothing
    End Function

    Private Sub LoadGroups()
        lw.Items.Clear()

        Dim groups = SharedSession.Session.AccessControl.Usergroups.Groups

        For Each group In groups.OrderBy(Function(g) g.Name)
            'If novemberfirst is not valid: do not add the group to available groups
            If Not _usesNF And (group.Id.ToString.ToLower = _nfAdminGroup.ToLower Or group.Id.ToString.ToLower = _nfPaymentGroup.ToLower) Then
                Continue For
            End If
            Dim lvItem As ListViewItem = lw.Items.Add(group.Name)
            lvItem.SubItems.Add(group.Description)
            lvItem.ImageIndex = 0
            lvItem.StateImageIndex = 0
            ' The Usergroup in Tag is read back by ShowDescription and lw_ItemCheck.
            lvItem.Tag = group
        Next

    End Sub

    Private Sub lw_Click(sender As Object, e As EventArgs) Handles lw.Click
        ShowDescription()
    End Sub

    Private Sub ShowDescription()
        Try
            ' With nothing selected, SelectedItems(0) throws and the empty Catch leaves the panel
            ' as it was.
            If Not lw.SelectedItems Is Nothing Then
                If Not lw.SelectedItems(0) Is Nothing Then
                    Dim group As Usergroup = lw.SelectedItems(0).Tag
                    txtDescription.Text = group.Description
                    panelDescription.Visible = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lw_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lw.ItemCheck
        Dim lvItem As ListViewItem = lw.Items(e.Index)
        Dim group As Usergroup = lvItem.Tag

        ' ItemCheck fires before the state changes, so setting e.NewValue back to Unchecked below
        ' refuses the tick, and Exit Sub skips both the join and the validation.
        If e.CurrentValue = CheckState.Unchecked And e.NewValue = CheckState.Checked Then
            'Check if we can right now actually allow checking these groups
            If Not _Init Then
                If _usesNF And group.Id.ToString.ToLower = _nfAdminGroup.ToLower And SharedSession.Session.Users.CurrentUser.UserLogin.ToLower <> "syveza" Then
                    MessageBox.Show(Me, SharedSession.Session.Translate.GetText("NOVEMBERFIRST_GROUP_ADMIN_NOACCESS"), SharedSession.Session.Translate.GetText("GROUP_NOACCESS"))
                    e.NewValue = CheckState.Unchecked
                    Exit Sub
                End If

                If _usesNF And group.Id.ToString.ToLower = _nfPaymentGroup.ToLower Then
                    ' The configured admin key must parse as a Guid; payment access needs
                    ' membership of that group or the hard-coded login.
                    Dim adminGroup = New Guid(_nfAdminGroup)
                    If Not SharedSession.Session.ApiClient.UserIsMemberOfGroup(adminGroup) And SharedSession.Session.Users.CurrentUser.UserLogin.ToLower <> "syveza" Then
                        MessageBox.Show(Me, SharedSession.Session.Translate.GetText("NOVEMBERFIRST_GROUP_PAYMENT_NOACCESS"), SharedSession.Session.Translate.GetText("GROUP_NOACCESS"))
                        e.NewValue = CheckState.Unchecked
                        Exit Sub
                    End If
                End If
            End If
            If _Init Then _Init = False
            _User.JoinGroup(group.Name)
        End If
        If e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            _User.LeaveGroup(group.Name)
        End If

        SharedSession.Session.ApiClient.ValidateGroupMembership(_User.Id)
    End Sub

    Private Sub ctrlGroupSelector_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Column 0 takes a third of the width and column 1 the rest less 20; a width of 600 gives
        ' 200 and 380.
        lw.Columns(0).Width = lw.Width / 3
        lw.Columns(1).Width = lw.Width - 20 - lw.Columns(0).Width
    End Sub

    Private Sub lw_SelectedIndexChanged(ByVal sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        ShowDescription()
    End Sub
End Class
