' A user control for creating or editing a step-flow profile: its general settings, the ordered
' users who approve on it, and the creditors routed to it. Initialize must run first; it fills the
' shared _Profile field and loads every list and combo box from the session caches. User changes
' stay in the list views until OK, when btnOk_Click validates, copies the form into _Profile,
' saves it, rewrites its users in on-screen order and raises onOk. Creditor moves are written to
' the session and the audit log as soon as they happen, whether or not OK is pressed later.
Imports Syveza.Entities
Imports Syveza.BFOnline.Library
Imports Syveza.SharedSession

Public Class ctrlStepFlowProfileAdd

    ''' <summary>
    ''' Defines a comparer class for item sorting
    ''' </summary>
    ''' <remarks>Compares list view items by their displayed text</remarks>
    Private Class Comparer : Implements IComparer
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Orders two list view items by their Text, ordinal and ignoring case, so "abc" against
        ''' "ABD" gives a negative result. Nothing arguments throw ArgumentNullException, and
        ''' arguments that are not ListViewItem throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Function Compare(ByVal Value As Object, ByVal Reference As Object) As Integer Implements IComparer.Compare
            If Value Is Nothing Then Throw New ArgumentNullException("Value", "F010481B4648AF4DB629281E98C70227")
            If Reference Is Nothing Then Throw New ArgumentNullException("Reference", "1126F75212CDEF48AFD9D2CEA4931DD8")

            Dim value1 As ListViewItem = TryCast(Value, ListViewItem)
            Dim reference1 As ListViewItem = TryCast(Reference, ListViewItem)

            If value1 Is Nothing Then
                Throw New ArgumentOutOfRangeException("Value", Value, "CDF4750446D6F843AF7420FAF6257742")
            ElseIf reference1 Is Nothing Then
                Throw New ArgumentOutOfRangeException("Reference", Reference, "9C0A986B68080A4E95F9EAB68FFB0747")
            Else
                Return String.Compare(value1.Text, reference1.Text, StringComparison.OrdinalIgnoreCase)
            End If  ' If value1 Is Nothing Then 
        End Function
    End Class

    ''' <summary>
    ''' The profile being edited. It is set only by Initialize, every loader reads its Id and
    ''' fields, and OK writes the form values back into this same object.
    ''' </summary>
    Private _Profile As StepflowProfile = Nothing
    ''' <summary>
    ''' Tab pages taken out of MyTab by cboType_SelectedIndexChanged, kept here so the Multiflow
    ''' branch can add them back.
    ''' </summary>
    Private _hiddenPages As List(Of TabPage) = New List(Of TabPage)
    ''' <summary>
    ''' Names bound to SelectedCreditors. They are replaced by loadCreditors and changed in place by
    ''' AddCreditor and RemoveCreditor.
    ''' </summary>
    Private _selCreditors As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Names bound to SelectableCreditors, that is, creditors whose FlowProfileId is not this
    ''' profile's Id.
    ''' </summary>
    Private _creditors As List(Of String) = New List(Of String)

    Event onOk()
    Event onCancel()
    ''' <summary>
    ''' Raised on every change of the name box, carrying the current text.
    ''' </summary>
    Event onNameChange(Name As String)

    Public ReadOnly Property StepFlowProfile As Syveza.Entities.StepflowProfile
        Get
            Return _Profile
        End Get
    End Property

    ''' <summary>
    ''' Passing Nothing starts a new profile and disables the controls on TabPage2 and the creditor
    ''' panel; nothing in this class enables them again. Otherwise the given profile is edited in
    ''' place.
    ''' </summary>
    Public Sub Initialize(Profile As Syveza.Entities.StepflowProfile)
        If Profile Is Nothing Then
            _Profile = New Syveza.Entities.StepflowProfile(Session)
            For Each ctl As Control In TabPage2.Controls
                ctl.Enabled = False
            Next
            CreditorPanel.Enabled = False
        Else
            _Profile = Profile
        End If  ' If Profile Is Nothing Then

        ' Captions come first because they address tab pages by index 0 to 3, and LoadCboTypes
        ' below can remove the fourth page.
        SetCaptions()
        LoadAllUsers()
        ' Selected users are loaded before LoadApprovalRejectCount, because the count combos offer
        ' one entry per selected user.
        LoadProfileUsers()

        txtName.Text = _Profile.Name
        txtDescription.Text = _Profile.Description
        chkIsActive.Checked = _Profile.Active
        cboFlowGroup.Text = _Profile.GroupName
        numMinApprovers.Value = _Profile.MinFlowCount

        ' LoadGroups clears the group items and sets the text again, so the group name set above
        ' survives the refill.
        LoadGroups()
        ' Selecting the type here fires cboType_SelectedIndexChanged, which shows or hides the
        ' min-approvers field and the fourth tab page.
        LoadCboTypes()
        loadCreditors()
        LoadApprovalRejectCount()


        ' An empty name marks a new profile, which starts as active. btnOk_Click uses the same
        ' test to log CREATE instead of UPDATE.
        If _Profile.Name = "" Then chkIsActive.Checked = True
    End Sub

    ''' <summary>
    ''' Rebuilds both count combos with the values 1 to N, where N is the number of selected users.
    ''' The current selection wins over the stored value. With stored approvals 2 and 3 users, the
    ''' items are 1, 2, 3 and 2 is selected. If the users drop to 1, the value 2 is gone and nothing
    ''' is selected. With 0 users both combos are empty, so OK reads 0 and turns it into 1.
    ''' </summary>
    Private Sub LoadApprovalRejectCount()
        Dim Approvals = _Profile.FinalApproveCount
        Dim Rejections = _Profile.RejectCount

        ' The selections are read before Items.Clear, because clearing drops them.
        If cboApprovalCount.SelectedItem IsNot Nothing Then Approvals = CType(cboApprovalCount.SelectedItem, Integer)
        If cboRejectionCount.SelectedItem IsNot Nothing Then Rejections = CType(cboRejectionCount.SelectedItem, Integer)

        cboRejectionCount.Items.Clear()
        cboApprovalCount.Items.Clear()

        Dim UserCount = lwSelUsers.Items.Count
        For i = 1 To UserCount
            Dim indexA = cboApprovalCount.Items.Add(i)
            If Approvals = i Then
                cboApprovalCount.SelectedItem = cboApprovalCount.Items(indexA)
            End If

            Dim indexR = cboRejectionCount.Items.Add(i)
            If Rejections = i Then
                cboRejectionCount.SelectedItem = cboRejectionCount.Items(indexR)
            End If
        Next
    End Sub

    Private Sub LoadGroups()
        cboFlowGroup.Items.Clear()
        cboFlowGroup.Items.AddRange(Session.Flow.FlowGroups())
        cboFlowGroup.Text = _Profile.GroupName
    End Sub

    ''' <summary>
    ''' Splits the cached creditors by whether their FlowProfileId equals this profile's Id, each
    ''' side ordered by name. A filter narrows only the available side, by case-insensitive
    ''' substring of the name, and the selected side always shows every assigned creditor.
    ''' </summary>
    Private Sub loadCreditors(Optional Filter As String = Nothing)
        Dim Creditors = Session.Creditors.CachedItems.Where(Function(cred) cred.FlowProfileId <> _Profile.Id).OrderBy(Function(cred) cred.Name).Select(Function(cred) cred.Name)
        Dim selCreditors = Session.Creditors.CachedItems.Where(Function(cred) cred.FlowProfileId = _Profile.Id).OrderBy(Function(cred) cred.Name).Select(Function(cred) cred.Name)
        If Not String.IsNullOrEmpty(Filter) Then
            Creditors = Session.Creditors _
                .CachedItems.Where(Function(cred As Syveza.BFOnline.Library.DTO.CreditorInfo) cred.FlowProfileId <> _Profile.Id And cred.Name.ToLower.Contains(Filter.ToLower)) _
                .OrderBy(Function(c) c.Name) _
                .Select(Function(c) c.Name)
        End If  ' If Not String.IsNullOrEmpty(Filter) Then

        ' ToList materializes the lazy queries so that AddCreditor and RemoveCreditor can edit the
        ' lists directly.
        _creditors = Creditors.ToList
        _selCreditors = selCreditors.ToList
        SelectableCreditors.DataSource = _creditors
        SelectedCreditors.DataSource = _selCreditors
    End Sub

    ''' <summary>
    ''' Set colors on creditor list
    ''' </summary>
    ''' <remarks>Red creditors have no flow profile assigned.</remarks>
    Private Sub SetCreditorColors()
        ' Image 1 marks a creditor with no flow profile, whether FlowProfileId holds DBNull or
        ' Guid.Empty. Image 2 marks any other value.
        For Each lvi As ListViewItem In lstCreditors.Items
            Dim creditor = CType(lvi.Tag, Syveza.Entities.Creditor)
            If creditor.FlowProfileId.Equals(DBNull.Value) Then
                lvi.ImageIndex = 1
            Else
                If creditor.FlowProfileId.Equals(Guid.Empty) Then
                    lvi.ImageIndex = 1
                Else
                    lvi.ImageIndex = 2
                End If  ' If creditor.FlowProfileId.Equals(Guid.Empty) Then
            End If  ' If creditor.FlowProfileId.Equals(DBNull.Value) Then
        Next
    End Sub

    ''' <summary>
    ''' The Tag values 0 and 4 are cast back to the profile type enum on save and on selection
    ''' change, so they must match those enum values. A stored type of None selects StepFlow and
    ''' Multiflow selects Multiflow; any other type leaves nothing selected.
    ''' </summary>
    Private Sub LoadCboTypes()
        cboType.Items.Clear()
        Dim li As New ComboListItem

        li.Tag = 0
        li.Text = "StepFlow"
        cboType.Items.Add(li)
        If _Profile.StepFlowProfileType = Syveza.StepFlowProfileType.None Then
            cboType.SelectedItem = li
        End If
        li = New ComboListItem
        li.Tag = 4
        li.Text = "Multiflow"
        cboType.Items.Add(li)
        If _Profile.StepFlowProfileType = Syveza.StepFlowProfileType.Multiflow Then
            cboType.SelectedItem = li
        End If
    End Sub

    ''' <summary>
    ''' Users are appended in the order the session returns them, and that order becomes the step
    ''' order on save. Disabled users stay in the list with image 3, so saving keeps them on the
    ''' profile.
    ''' </summary>
    Private Sub LoadProfileUsers()
        For Each spu As Syveza.Entities.StepFlowProfileUser In Session.Flow.GetStepFlowProfileUsers(_Profile.Id)
            Dim lvi As ListViewItem = lwSelUsers.Items.Add(spu.User.DisplayName)
            If spu.User.Enabled = True Then
                lvi.ImageIndex = 0
                lvi.Tag = spu.User
            Else
                lvi.ImageIndex = 3
                lvi.Tag = spu.User
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds selected users from all users into selected users
    ''' </summary>
    Private Sub AddSelectedUsers()
        ' Appends each selected user that UserIsAdded does not find by Id, so adding a user twice
        ' has no effect.
        If lwAllUsers.SelectedItems.Count = 0 Then Exit Sub
        For Each user As ListViewItem In lwAllUsers.SelectedItems
            Dim u As User = CType(user.Tag, User)
            If Not UserIsAdded(u.Id) Then
                Dim lvi As ListViewItem = lwSelUsers.Items.Add(u.DisplayName)
                lvi.ImageIndex = 0
                lvi.Tag = u
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes only the first selected item, even when several are selected.
    ''' </summary>
    Private Sub DeleteSelectedUser()
        If lwSelUsers.SelectedItems.Count = 0 Then Exit Sub
        lwSelUsers.Items.Remove(lwSelUsers.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Disabled users are never offered. Without a filter the session's order is kept. With a
    ''' filter, users match on display name or login, ignoring case, and are sorted by display name.
    ''' </summary>
    Private Sub LoadAllUsers(Optional Filter As String = Nothing)
        lwAllUsers.Items.Clear()
        Dim users = Session.Users.Items()
        If Not String.IsNullOrEmpty(Filter) Then users = users.Where(Function(u) u.DisplayName.ToLower.Contains(Filter.ToLower) Or u.login.ToLower.Contains(Filter.ToLower)).OrderBy(Function(u) u.DisplayName).ToList
        For Each user As User In users
            If user.Enabled = True Then
                Dim lvi As ListViewItem = lwAllUsers.Items.Add(user.DisplayName)
                lvi.ToolTipText = user.login
                lvi.ImageIndex = 0
                lvi.Tag = user
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks user is already added in selected users.
    ''' </summary>
    ''' <param name="Id">User ID</param>
    Private Function UserIsAdded(Id As Guid) As Boolean
        ' Does a linear scan of the User objects in the item Tags, which every path that fills
        ' lwSelUsers sets.
        UserIsAdded = False
        If lwSelUsers.Items.Count = 0 Then Return False

        For Each lvi As ListViewItem In lwSelUsers.Items
            If CType(lvi.Tag, User).Id.Equals(Id) Then
                UserIsAdded = True
                Exit Function
            End If
        Next
    End Function

    Private Sub SetCaptions()
        lblName.Text = Session.Translate.GetText("NAME")
        lblDescription.Text = Session.Translate.GetText("DESCRIPTION")
        lblActive.Text = Session.Translate.GetText("ACTIVE")
        btnOk.Text = Session.Translate.GetText("OK")
        btnCancel.Text = Session.Translate.GetText("CANCEL")
        MyTab.TabPages(0).Text = Session.Translate.GetText("GENERAL")
        MyTab.TabPages(1).Text = Session.Translate.GetText("USERS")
        MyTab.TabPages(2).Text = Session.Translate.GetText("CREDITORS")
        MyTab.TabPages(3).Text = Session.Translate.GetText("MULTIFLOW_RULES")
        lblType.Text = Session.Translate.GetText("TYPE")
        lblMinApprovers.Text = Session.Translate.GetText("FLOW_MIN_NUM_APPROVERS")
        lblGroup.Text = Session.Translate.GetText("GROUP")
        lblFinalApproveCount.Text = Session.Translate.GetText("MULTIFLOW_APPROVEAFTER")
        lblApprovalText.Text = Session.Translate.GetText("MULTIFLOW_APPROVELS")
        lblRejectCount.Text = Session.Translate.GetText("MULTIFLOW_REJECTAFTER")
        lblRejectionText.Text = Session.Translate.GetText("MULTIFLOW_REJECTIONS")
        txtSearchCreditors.Properties.NullText = Session.Translate.GetText("SEARCH_CREDITORS_PLACEHOLDER")
        txtSearchUsers.Properties.NullText = Session.Translate.GetText("SEARCH_USER_PLACEHOLDER")

    End Sub

    ''' <summary>
    ''' Save a new or edited StepflowProfile object
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Validation stops at the first failure and saves nothing. For example, a minimum of 3
        ' approvers with 2 users shows a message, an empty name turns the name box pink, and so
        ' does a name already used by another profile.
        If numMinApprovers.Value > lwSelUsers.Items.Count Then
            MessageBox.Show(Session.Translate.GetText("FLOW_MIN_APPROVERS_WRONG"))
            Exit Sub
        End If
        If txtName.Text.Trim = "" Then
            txtName.BackColor = Color.MistyRose
            Exit Sub
        End If

        ' The profiles are reloaded so the duplicate check sees current data. The profile's own Id
        ' is skipped so it can keep its name, and names are compared ignoring case.
        Dim flows = Session.Flow.GetStepFlowProfiles(Syveza.Enumerations.CollectionLoadOption.Reload)
        For Each flow In flows
            If flow.Id <> _Profile.Id AndAlso String.Equals(flow.Name, txtName.Text,
                                                            StringComparison.OrdinalIgnoreCase) Then
                txtName.BackColor = Color.MistyRose
                Exit Sub
            End If
        Next



        ' A snapshot taken before the form values are copied, so the audit call can record the
        ' differences.
        Dim auditBefore As StepflowProfile = _Profile.CloneThis
        Dim auditProfile As Syveza.BFOnline.Library.DTO.AdminLogInfo.EventTypes = Syveza.BFOnline.Library.DTO.AdminLogInfo.EventTypes.UPDATE
        If String.IsNullOrEmpty(_Profile.Name) Then auditProfile = Syveza.BFOnline.Library.DTO.AdminLogInfo.EventTypes.CREATE
        _Profile.Active = chkIsActive.Checked
        _Profile.Name = txtName.Text
        _Profile.Description = txtDescription.Text
        _Profile.Visible = True
        _Profile.GroupName = cboFlowGroup.Text
        _Profile.StepFlowProfileType = CType(CType(cboType.SelectedItem, ComboListItem).Tag, Syveza.StepFlowProfileType)
        _Profile.FinalApproveCount = CType(cboApprovalCount.SelectedItem, Integer)
        _Profile.RejectCount = CType(cboRejectionCount.SelectedItem, Integer)
        _Profile.MinFlowCount = Convert.ToInt32(numMinApprovers.Value)
        ' An empty count combo yields 0, and 0 is stored as 1.
        If _Profile.FinalApproveCount = 0 Then _Profile.FinalApproveCount = 1
        If _Profile.RejectCount = 0 Then _Profile.RejectCount = 1

        Try
            'Ensure, that flow profile is disabled if there no users on it
            If lwSelUsers.Items.Count = 0 Then
                _Profile.Active = False
                chkIsActive.Checked = False
            End If

            ' The Id is generated before the first save, because the user rows and the audit
            ' entries below are keyed by it.
            If _Profile.Id = Nothing Then _Profile.Id = Guid.NewGuid()                ' Generate an ID on new flow profile
            Session.Flow.SaveStepFlowProfile(_Profile)
            Call Session.ApiClient.CreateAuditDifferences(auditBefore, _Profile, Syveza.BFOnline.Library.DTO.AdminLogInfo.ActionTypes.TABLE, auditProfile)
            'Let's save users on the flow profile
            Session.Flow.ClearStepFlowProfileUsers(_Profile.Id)
            ' C is each user's position in the list, so the on-screen order, as set by MoveUserUp
            ' and MoveUserDown, is saved as the step order.
            If lwSelUsers.Items.Count > 0 Then
                Dim C As Integer = 0
                For Each lvi As ListViewItem In lwSelUsers.Items
                    Dim u As User = CType(lvi.Tag, User)
                    Session.Flow.AddStepFlowProfileUser(_Profile.Id, u.login, C)
                    Session.ApiClient.CreateAudit(auditProfile, Syveza.BFOnline.Library.DTO.AdminLogInfo.ActionTypes.TABLE, Nothing, u.login, $"StepFlowProfileUser: {_Profile.Name}", "UsersOnFlow", Nothing)

                    C = C + 1
                Next

                'If there are users then save profile activation status from the form
                _Profile.Active = chkIsActive.Checked
                Session.Flow.SaveStepFlowProfile(_Profile)
            End If  'If lwSelUsers.Items.Count > 0 Then

            ' Refresh data
            Session.Flow.GetStepFlowProfiles(Syveza.Enumerations.CollectionLoadOption.Reload)
            Session.Flow.FireonFlowProfilesEdited()

        Catch ex As Exception
            ' Any failure is reported and onOk is not raised, so the host keeps the control open.
            ' Steps that completed before the failure stay saved.
            Session.Exceptions.Report("CtrlStepFlowProfileAdd.Save():" & ex.Message, ex)
            Exit Sub
        End Try

        RaiseEvent onOk()
    End Sub

    ''' <summary>
    ''' Takes out the first selected item and reinserts it one place higher, so index 2 moves to 1.
    ''' The first item cannot move up.
    ''' </summary>
    Private Sub MoveUserUp()
        If lwSelUsers.SelectedItems.Count = 0 Then Exit Sub
        Dim selLvi As ListViewItem = lwSelUsers.SelectedItems(0)
        If selLvi.Index = 0 Then Exit Sub
        Dim nIndex As Integer = selLvi.Index - 1
        lwSelUsers.Items.Remove(selLvi)
        lwSelUsers.Items.Insert(nIndex, selLvi)
    End Sub

    ''' <summary>
    ''' Moves the first selected item one place lower, for example from 1 to 2. The last item cannot
    ''' move down.
    ''' </summary>
    Private Sub MoveUserDown()
        If lwSelUsers.SelectedItems.Count = 0 Then Exit Sub
        Dim selLvi As ListViewItem = lwSelUsers.SelectedItems(0)
        If selLvi.Index = lwSelUsers.Items.Count - 1 Then Exit Sub
        Dim nIndex As Integer = selLvi.Index + 1
        lwSelUsers.Items.Remove(selLvi)
        lwSelUsers.Items.Insert(nIndex, selLvi)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        ' Clears the pink highlight set by validation once the name is edited.
        txtName.BackColor = Color.White
        RaiseEvent onNameChange(txtName.Text)
    End Sub

    ''' <summary>
    ''' Every change to the selected users is followed by LoadApprovalRejectCount, so the count
    ''' combos match the new number of users.
    ''' </summary>
    Private Sub Add_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddSelectedUsers()
        LoadApprovalRejectCount()
    End Sub

    Private Sub lwAllUsers_DoubleClick(sender As Object, e As EventArgs) Handles lwAllUsers.DoubleClick
        AddSelectedUsers()
        LoadApprovalRejectCount()
    End Sub

    Private Sub lwSelUsers_DoubleClick(sender As Object, e As EventArgs) Handles lwSelUsers.DoubleClick
        DeleteSelectedUser()
        LoadApprovalRejectCount()
    End Sub

    Private Sub lwSelUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles lwSelUsers.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteSelectedUser()
            LoadApprovalRejectCount()
        End If
    End Sub

    Private Sub lwSelUsers_Resize(sender As Object, e As EventArgs) Handles lwSelUsers.Resize
        ' Keeps the single column 10 pixels narrower than the list.
        lwSelUsers.Columns(0).Width = lwSelUsers.Width - 10
    End Sub

    Private Sub lwSelUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lwSelUsers.SelectedIndexChanged

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        DeleteSelectedUser()
        LoadApprovalRejectCount()
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        MoveUserUp()
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        MoveUserDown()
    End Sub

    Private Sub lwAllUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles lwAllUsers.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Space Then
            AddSelectedUsers()
            LoadApprovalRejectCount()
        End If
    End Sub

    ''' <summary>
    ''' Finds the creditor by its displayed name and assigns it to this profile straight away in the
    ''' session, with a CREATE audit entry. It then moves the name between the two lists and updates
    ''' the cached entry so that a later loadCreditors puts it on the selected side.
    ''' </summary>
    Private Sub AddCreditor()
        If lstCreditors.SelectedItems.Count = 0 Then Exit Sub
        Dim creditor = Session.Creditors.GetByName(lstCreditors.SelectedItems(0).ToString)
        ' A creditor already on the selected side is left unchanged.
        If lstSelectedCreditors.Items.Contains(creditor.Name) Then Exit Sub
        creditor.FlowProfileId = _Profile.Id
        Session.Flow.SetCreditorFlowProfile(creditor.id, _Profile.Id)
        Session.ApiClient.CreateAudit(Syveza.BFOnline.Library.DTO.AdminLogInfo.EventTypes.CREATE, Syveza.BFOnline.Library.DTO.AdminLogInfo.ActionTypes.TABLE, Nothing, creditor.Name, $"CreditorFlowProfile: {_Profile.Id}", "CreditorsOnFlow", Nothing)

        _creditors.Remove(creditor.Name)
        _selCreditors.Add(creditor.Name)

        Dim creditorInfo = (From x In Session.Creditors.CachedItems Where x.id = creditor.id).FirstOrDefault
        If Not creditorInfo Is Nothing Then
            creditorInfo.FlowProfileId = _Profile.Id
            Session.Creditors.CachedItems.Remove(creditorInfo)
            Session.Creditors.CachedItems.Add(creditorInfo)
        End If

        ' Each list is bound as a fresh copy, so the binding gets a new source and redraws after
        ' the in-place edits.
        SelectableCreditors.DataSource = _creditors.ToList
        SelectedCreditors.DataSource = _selCreditors.ToList
    End Sub

    ''' <summary>
    ''' Mirror of AddCreditor. It clears the assignment to Guid.Empty in the session, logs a DELETE
    ''' with the creditor name as the old value, moves the name back to the available list and
    ''' resets the cached entry's FlowProfileId.
    ''' </summary>
    Private Sub RemoveCreditor()
        If lstSelectedCreditors.SelectedItem Is Nothing Then Exit Sub
        Dim creditor = Session.Creditors.GetByName(lstSelectedCreditors.SelectedItem.ToString)
        creditor.FlowProfileId = Guid.Empty
        Session.Flow.SetCreditorFlowProfile(creditor.id, Guid.Empty)
        Session.ApiClient.CreateAudit(Syveza.BFOnline.Library.DTO.AdminLogInfo.EventTypes.DELETE, Syveza.BFOnline.Library.DTO.AdminLogInfo.ActionTypes.TABLE, creditor.Name, Nothing, $"CreditorFlowProfile: {_Profile.Id}", "CreditorsOnFlow", Nothing)
        _creditors.Add(creditor.Name)
        _selCreditors.Remove(creditor.Name)

        Dim creditorInfo = (From x In Session.Creditors.CachedItems Where x.id = creditor.id).FirstOrDefault
        If Not creditorInfo Is Nothing Then
            creditorInfo.FlowProfileId = Nothing
            Session.Creditors.CachedItems.Remove(creditorInfo)
            Session.Creditors.CachedItems.Add(creditorInfo)
        End If

        SelectableCreditors.DataSource = _creditors.ToList
        SelectedCreditors.DataSource = _selCreditors.ToList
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

    Private Sub lstCreditors_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Right Then
            AddCreditor()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an available creditor assigns it at once.
    ''' </summary>
    Private Sub lstCreditors_DoubleClick1(sender As Object, e As EventArgs) Handles lstCreditors.DoubleClick
        AddCreditor()
    End Sub

    ''' <summary>
    ''' Entering the control puts the cursor in the name box.
    ''' </summary>
    Private Sub ctrlStepFlowProfileAdd_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        txtName.Focus()
    End Sub

    Private Sub ctrlStepFlowProfileAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Clears the session user cache and reloads every enabled user, without applying the search
    ''' text.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Session.Users.ClearCache()
        LoadAllUsers()
    End Sub

    ''' <summary>
    ''' Any type other than Multiflow shows the min-approvers field, removes TabPage4 and keeps it
    ''' in _hiddenPages. Multiflow hides that field and, if the page is absent, adds back the first
    ''' kept page, which goes to the end of the tabs.
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        Dim _Type As Syveza.StepFlowProfileType = CType(CType(cboType.SelectedItem, ComboListItem).Tag, Syveza.StepFlowProfileType)
        If Not _Type = Syveza.StepFlowProfileType.Multiflow Then
            numMinApprovers.Visible = True
            lblMinApprovers.Visible = True
            _hiddenPages.Add(MyTab.TabPages("TabPage4"))
            MyTab.TabPages.RemoveByKey("TabPage4")
        Else
            numMinApprovers.Visible = False
            lblMinApprovers.Visible = False
            If Not MyTab.TabPages.ContainsKey("TabPage4") Then
                MyTab.TabPages.Add(_hiddenPages(0))
                _hiddenPages.RemoveAt(0)
            End If
        End If
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label1_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Creditors are loaded the first time TabPage3 is shown with an empty list, and are not
    ''' reloaded on later visits.
    ''' </summary>
    Private Sub MyTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MyTab.SelectedIndexChanged
        If MyTab.SelectedTab Is TabPage3 Then
            If lstCreditors.Items.Count = 0 Then
                loadCreditors()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter runs the creditor search, and empty text lists all creditors not yet assigned.
    ''' </summary>
    Private Sub txtSearchCreditors_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchCreditors.KeyDown
        If e.KeyCode = Keys.Enter Then
            loadCreditors(txtSearchCreditors.Text)
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the user search, and empty text reloads all enabled users in the session's order.
    ''' </summary>
    Private Sub txtSearchUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchUsers.KeyDown
        If e.KeyCode = Keys.Enter Then
            LoadAllUsers(txtSearchUsers.Text)
        End If
    End Sub
End Class
