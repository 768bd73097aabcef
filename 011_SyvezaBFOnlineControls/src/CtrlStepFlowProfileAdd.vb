''' <summary>
''' Edits one step-flow profile in a tabbed user control. Initialize binds it to a given profile or
''' a new one, and fills the text fields, user lists, group combo and type combo. The creditors tab
''' is filled the first time it is selected. On OK the profile is saved and its user links are
''' rewritten in list order. Creditor links are written to the session as soon as they are added or
''' removed, whatever button is pressed later. The host listens to onOk, onCancel and onNameChange,
''' and onOk is raised only when the save raises no exception.
''' </summary>
Public Class ctrlStepFlowProfileAdd
    Public Event onOk()
    Public Event onCancel()
    Public Event onNameChange(ByVal Name As String)

    ''' <summary>
    ''' Stays Nothing until Initialize runs, and almost every method reads it, so Initialize must be
    ''' called before the control is used.
    ''' </summary>
    Private _Profile As Syveza.Entities.StepflowProfile = Nothing

    Public ReadOnly Property StepFlowProfile As Syveza.Entities.StepflowProfile
        Get
            Return _Profile
        End Get
    End Property

    ''' <summary>
    ''' Both user lists are still filled when the users tab is disabled, so a new profile shows data
    ''' that cannot yet be changed.
    ''' </summary>
    Public Sub Initialize(Profile As Syveza.Entities.StepflowProfile)
        If Profile Is Nothing Then
            _Profile = New Syveza.Entities.StepflowProfile(SharedSession.Session)

            ' If it's a new profile then disable the users and creditors pages
            For Each C As Control In TabPage2.Controls
                C.Enabled = False
            Next

            CreditorPanel.Enabled = False
        Else
            _Profile = Profile
        End If

        ' Set current captions for every language control
        SetCaptions()

        LoadAllUsers()
        LoadProfileUsers()

        ' The group text is set here and again inside LoadGroups after its items are replaced, so
        ' the profile's group is shown either way.
        txtName.Text = _Profile.Name
        txtDescription.Text = _Profile.Description
        chkIsActive.Checked = _Profile.Active
        cboFlowGroup.Text = _Profile.GroupName

        LoadGroups()
        LoadCboTypes()

        ' An empty name marks the profile as new, so Active starts checked whatever the stored
        ' value is. btnOk still turns it off if no users are chosen.
        If _Profile.Name = "" Then chkIsActive.Checked = True
    End Sub

    Private Sub LoadGroups()
        cboFlowGroup.Items.Clear()
        ' Items are cleared first so a repeated call does not duplicate groups.
        cboFlowGroup.Items.AddRange(SharedSession.Session.Flow.FlowGroups())
        cboFlowGroup.Text = _Profile.GroupName
    End Sub

    ''' <summary>
    ''' Each cached creditor goes into lstCreditors with its CreditorInfo in Tag. Those linked to
    ''' this profile's Id also go into lstSelectedCreditors. Guid.Empty means unassigned and is
    ''' checked first, so unassigned creditors are never listed as selected.
    ''' </summary>
    Private Sub loadCreditors()
        For Each C As Syveza.BFOnline.Library.DTO.CreditorInfo In SharedSession.Session.Creditors.CachedItems
            Dim LI As ListViewItem = Me.lstCreditors.Items.Add(C.Name)
            LI.Tag = C

            If Not C.FlowProfileId.Equals(Guid.Empty) Then
                If C.FlowProfileId.Equals(_Profile.Id) Then
                    lstSelectedCreditors.Items.Add(C)
                End If
            End If
            ' Each pass recolours every item added so far, so after the last pass all items carry
            ' their image.
            SetCreditorColors()
        Next
    End Sub

    ''' <summary>
    ''' A creditor linked to any profile, this one or another, gets image 2, and one whose
    ''' FlowProfileId is Guid.Empty gets image 1. For example, removing a creditor sets its Id to
    ''' Guid.Empty, so it switches from 2 to 1.
    ''' </summary>
    Private Sub SetCreditorColors()
        For Each LI As ListViewItem In lstCreditors.Items
            Dim C As Syveza.BFOnline.Library.DTO.CreditorInfo = LI.Tag

            ' NOBODY Granted
            If C.FlowProfileId.Equals(DBNull.Value) Then
                LI.ImageIndex = 1
            Else
                ' WAS Granted
                If C.FlowProfileId.Equals(Guid.Empty) Then
                    LI.ImageIndex = 1
                Else
                    ' IS Granted
                    LI.ImageIndex = 2
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each entry carries its enum value in Tag and a fixed English label that SetCaptions does not
    ''' translate. No entry is selected here.
    ''' </summary>
    Private Sub LoadCboTypes()
        cboType.Items.Clear()
        Dim It As ComboListItem

        It = New ComboListItem
        It.Tag = Syveza.StepFlowProfileType.StepFlow
        It.Text = "StepFlow"
        Me.cboType.Items.Add(It)

        It = New ComboListItem
        ' 004 StepFlowProfileType has no name for 1, the type between StepFlow and the approve limit.
        It.Tag = CType(1, Syveza.StepFlowProfileType)
        It.Text = "Accept now"
        Me.cboType.Items.Add(It)

        It = New ComboListItem
        It.Tag = Syveza.StepFlowProfileType.AcceptByMaxLimitAndNextApprover
        It.Text = "Approvelimit"
        Me.cboType.Items.Add(It)
    End Sub

    ''' <summary>
    ''' Users are appended in the order the session returns them, without clearing lwSelUsers. Each
    ''' Tag holds the User, whose Id UserIsAdded reads and whose login btnOk saves.
    ''' </summary>
    Private Sub LoadProfileUsers()
        For Each SP As Syveza.Entities.StepFlowProfileUser In SharedSession.Session.Flow.GetStepFlowProfileUsers(_Profile.Id)
            Dim LI As ListViewItem = Me.lwSelUsers.Items.Add(SP.User.DisplayName)
            LI.ImageIndex = 0
            LI.Tag = SP.User
        Next
    End Sub

    ''' <summary>
    ''' Several users may be selected at once, and any already present by Id is skipped. New users
    ''' go to the end, which makes them last in the saved order.
    ''' </summary>
    Private Sub AddSelectedUsers()
        If lwAllUsers.SelectedItems.Count = 0 Then Return

        For Each LI As ListViewItem In lwAllUsers.SelectedItems
            Dim U As Syveza.Entities.User = LI.Tag
            If Not UserIsAdded(U.Id) Then
                Dim NewLI As ListViewItem = Me.lwSelUsers.Items.Add(U.DisplayName)
                NewLI.ImageIndex = 0
                NewLI.Tag = U
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the first selected item is removed, even when more are selected.
    ''' </summary>
    Private Sub DeleteSelectedUser()
        If lwSelUsers.SelectedItems.Count = 0 Then Return
        lwSelUsers.Items.Remove(lwSelUsers.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Only enabled users are listed, with the login as tooltip. The list is cleared first so the
    ''' refresh button can call this again.
    ''' </summary>
    Private Sub LoadAllUsers()
        lwAllUsers.Items.Clear()

        For Each U As Syveza.Entities.User In SharedSession.Session.Users.Items()
            If U.Enabled Then
                Dim LI As ListViewItem = lwAllUsers.Items.Add(U.DisplayName)
                LI.ToolTipText = U.login
                LI.ImageIndex = 0
                LI.Tag = U
            End If
        Next
    End Sub

    Private Function UserIsAdded(Id As Guid) As Boolean
        For Each LI As ListViewItem In lwSelUsers.Items
            Dim U As Syveza.Entities.User = LI.Tag
            If U.Id = Id Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Assumes tab pages 0, 1 and 2 are general, users and creditors.
    ''' </summary>
    Private Sub SetCaptions()
        lblName.Text = SharedSession.Session.Translate.GetText("NAME")
        lblDescription.Text = SharedSession.Session.Translate.GetText("DESCRIPTION")
        lblActive.Text = SharedSession.Session.Translate.GetText("ACTIVE")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")

        MyTab.TabPages(0).Text = SharedSession.Session.Translate.GetText("GENERAL")
        MyTab.TabPages(1).Text = SharedSession.Session.Translate.GetText("USERS")
        MyTab.TabPages(2).Text = SharedSession.Session.Translate.GetText("CREDITORS")

        lblType.Text = SharedSession.Session.Translate.GetText("TYPE")
        lblGroup.Text = SharedSession.Session.Translate.GetText("GROUP")
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only name only tints the field, and txtName_TextChanged turns it white
    ''' again. Visible is always set to True on save.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If txtName.Text.Trim = String.Empty Then
            txtName.BackColor = Color.MistyRose
        Else
            _Profile.Active = chkIsActive.Checked
            _Profile.Name = txtName.Text
            _Profile.Description = txtDescription.Text
            _Profile.Visible = True
            _Profile.GroupName = cboFlowGroup.Text

            Try
                ' With no users the profile is stored inactive, and the checkbox is unticked to
                ' match.
                If lwSelUsers.Items.Count = 0 Then
                    _Profile.Active = False
                    chkIsActive.Checked = False
                End If

                ' The Id is set before the first save so the user links below have a profile Id to
                ' refer to.
                If _Profile.Id = Guid.Empty Then
                    _Profile.Id = Guid.NewGuid()
                End If
                SharedSession.Session.Flow.SaveStepFlowProfile(_Profile)
                ' All stored users of the profile are cleared, so the list below fully replaces
                ' them.
                SharedSession.Session.Flow.ClearStepFlowProfileUsers(_Profile.Id)

                ' Add users
                If lwSelUsers.Items.Count > 0 Then
                    Dim I As Integer = 0
                    For Each LI As ListViewItem In lwSelUsers.Items
                        Dim U As Syveza.Entities.User = LI.Tag
                        SharedSession.Session.Flow.AddStepFlowProfileUser(_Profile.Id, U.login, I)
                        I += 1
                    Next

                    ' The profile is saved again once its user links exist.
                    _Profile.Active = chkIsActive.Checked
                    SharedSession.Session.Flow.SaveStepFlowProfile(_Profile)
                End If

                ' The profile collection is reloaded before the edited event fires, so listeners
                ' read fresh data.
                SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload)
                SharedSession.Session.Flow.FireonFlowProfilesEdited()
            Catch EX As Exception
                ' Steps already done inside the Try are not undone. Exit Sub keeps onOk from being
                ' raised, so the control stays open.
                SharedSession.Session.Exceptions.Report("CtrlStepFlowProfileAdd.Save():" & EX.Message, EX)
                Exit Sub
            End Try
            RaiseEvent onOk()
        End If
    End Sub

    ''' <summary>
    ''' The index is taken before removal. An item at 2 is removed and put back at 1, and the first
    ''' item stays where it is.
    ''' </summary>
    Private Sub MoveUserUp()
        If lwSelUsers.SelectedItems.Count = 0 Then Exit Sub
        Dim Item As ListViewItem = lwSelUsers.SelectedItems(0)
        If Item.Index = 0 Then Exit Sub
        Dim NewIndex As Integer = Item.Index - 1

        lwSelUsers.Items.Remove(Item)
        lwSelUsers.Items.Insert(NewIndex, Item)
    End Sub

    ''' <summary>
    ''' With three items, the item at 0 is removed, leaving two, and inserted at 1, so it swaps with
    ''' its neighbour. The last item stays where it is.
    ''' </summary>
    Private Sub MoveUserDown()
        If lwSelUsers.SelectedItems.Count = 0 Then Exit Sub
        Dim Item As ListViewItem = lwSelUsers.SelectedItems(0)
        If Item.Index = (lwSelUsers.Items.Count - 1) Then Exit Sub
        Dim NewIndex As Integer = Item.Index + 1

        lwSelUsers.Items.Remove(Item)
        lwSelUsers.Items.Insert(NewIndex, Item)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    ''' <summary>
    ''' Runs on every edit, clearing the error tint and passing the current name to the host.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        txtName.BackColor = Color.White
        RaiseEvent onNameChange(txtName.Text)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddSelectedUsers()
    End Sub

    Private Sub lwAllUsers_DoubleClick(sender As Object, e As EventArgs) Handles lwAllUsers.DoubleClick
        AddSelectedUsers()
    End Sub

    Private Sub lwSelUsers_DoubleClick(sender As Object, e As EventArgs) Handles lwSelUsers.DoubleClick
        DeleteSelectedUser()
    End Sub

    Private Sub lwSelUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles lwSelUsers.KeyDown
        If e.KeyCode = Keys.Delete Then DeleteSelectedUser()
    End Sub

    Private Sub lwSelUsers_Resize(sender As Object, e As EventArgs) Handles lwSelUsers.Resize
        ' Keeps the single column filling the list, less a small margin.
        lwSelUsers.Columns(0).Width = lwSelUsers.Width - 10
    End Sub

    Private Sub lwSelUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lwSelUsers.SelectedIndexChanged

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        DeleteSelectedUser()
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        MoveUserUp()
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        MoveUserDown()
    End Sub

    Private Sub lwAllUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles lwAllUsers.KeyDown
        ' Enter or Space adds the selected users, like a double-click.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then AddSelectedUsers()
    End Sub

    ''' <summary>
    ''' Uses only the first selected creditor and skips one already in the list. The link is saved
    ''' at once, so Cancel does not undo it, and a creditor linked to another profile is moved to
    ''' this one.
    ''' </summary>
    Private Sub AddCreditor()
        If lstCreditors.SelectedItems.Count = 0 Then Exit Sub
        Dim C As Syveza.BFOnline.Library.DTO.CreditorInfo = lstCreditors.SelectedItems(0).Tag
        If Me.lstSelectedCreditors.Items.Contains(C) Then Exit Sub
        lstSelectedCreditors.Items.Add(C)
        C.FlowProfileId = _Profile.Id

        SharedSession.Session.Flow.SetCreditorFlowProfile(C.id, _Profile.Id)
        SetCreditorColors()
    End Sub

    ''' <summary>
    ''' Sets the Id to Guid.Empty in memory and in the session, so the creditor shows as unassigned.
    ''' </summary>
    Private Sub RemoveCreditor()
        If lstSelectedCreditors.SelectedItem Is Nothing Then Exit Sub
        Dim C As Syveza.BFOnline.Library.DTO.CreditorInfo = lstSelectedCreditors.SelectedItem
        C.FlowProfileId = Guid.Empty

        SharedSession.Session.Flow.SetCreditorFlowProfile(C.id, Guid.Empty)
        lstSelectedCreditors.Items.Remove(lstSelectedCreditors.SelectedItem)
        SetCreditorColors()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AddCreditor()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RemoveCreditor()
    End Sub

    Private Sub lstCreditors_DoubleClick(sender As Object, e As EventArgs)
        AddCreditor()
    End Sub

    Private Sub lstSelectedCreditors_DoubleClick(sender As Object, e As EventArgs) Handles lstSelectedCreditors.DoubleClick
        RemoveCreditor()
    End Sub

    Private Sub lstSelectedCreditors_KeyDown(sender As Object, e As KeyEventArgs) Handles lstSelectedCreditors.KeyDown
        If e.KeyCode = Keys.Delete Then
            RemoveCreditor()
        End If
    End Sub

    Private Sub lstCreditors_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCreditors.KeyDown
        ' The right arrow moves the selected creditor across, matching the list layout.
        If e.KeyCode = Keys.Right Then
            AddCreditor()
        End If
    End Sub

    Private Sub lstCreditors_DoubleClick1(sender As Object, e As EventArgs) Handles lstCreditors.DoubleClick
        AddCreditor()
    End Sub

    Private Sub ctrlStepFlowProfileAdd_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        ' Puts the cursor in the name field whenever the control gets focus.
        txtName.Focus()
    End Sub

    ''' <summary>
    ''' Clear users cache and reload all users list
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        SharedSession.Session.Users.ClearCache()
        ' lwSelUsers is left alone, so users already chosen keep their order.
        LoadAllUsers()
    End Sub

    ''' <summary>
    ''' When user selects a tab, load data if necessary
    ''' </summary>
    Private Sub MyTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyTab.SelectedIndexChanged
        If Me.MyTab.SelectedTab Is TabPage3 Then
            ' An empty lstCreditors is the only sign that creditors are not loaded yet. If the
            ' cache is empty, this runs again on every later selection of the tab.
            If Me.lstCreditors.Items.Count = 0 Then loadCreditors()
        End If
    End Sub
End Class
