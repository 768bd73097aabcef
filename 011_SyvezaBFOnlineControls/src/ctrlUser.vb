Imports Syveza.Entities

''' <summary>
''' Edits one user for frmUser: the fields that Users.save writes, the group memberships and, when
''' the customer uses split invoices, the user's split relations (added through the Split form).
''' Save and Cancel raise onClose; editing the display name raises onDisplaynameChange.
''' </summary>
Public Class ctrlUser
    Inherits UserControl

    ''' <summary>
    ''' Raised by Cancel, and by Save only after the user and every group change went through. A
    ''' failing Save reports the error and does not raise it, so the host keeps the control open.
    ''' </summary>
    Public Event onClose()
    ''' <summary>
    ''' Fires on every TextChanged, including when Initialize fills the box.
    ''' </summary>
    Public Event onDisplaynameChange(Name As String)

    ''' <summary>
    ''' Set by a successful Initialize. LoadSplits, EditSplit, ChangePassword and Save all use it,
    ''' so Initialize must have returned True first.
    ''' </summary>
    Private _User As User = Nothing
    Private ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly TabGeneral As New TabPage
    Private ReadOnly TabGroups As New TabPage
    Private ReadOnly TabSplit As New TabPage
    ''' <summary>
    ''' Read only, and Save never writes it back, so the login cannot be changed here.
    ''' </summary>
    Friend ReadOnly txtLogin As New TextBox With {.ReadOnly = True}
    Friend ReadOnly txtDisplayName As New TextBox
    Friend ReadOnly txtEmail As New TextBox
    Friend ReadOnly txtPhone As New TextBox
    Friend ReadOnly txtDescription As New TextBox
    Friend ReadOnly txtEmployeeId As New TextBox
    Friend ReadOnly txtLanguage As New TextBox
    Friend ReadOnly txtCurrency As New TextBox
    ''' <summary>
    ''' Minimum stays at the default 0, which is why Initialize clamps with Math.Max. The Integer
    ''' maximum lets CInt in Save convert any value the box can hold.
    ''' </summary>
    Friend ReadOnly numMaxApprove As New NumericUpDown With {.Maximum = Integer.MaxValue}
    Friend ReadOnly cboNextApprove As New ctrlCBOSelectUser
    Friend ReadOnly chkEnabled As New CheckBox With {.AutoSize = True}
    Friend ReadOnly chkChangePassword As New CheckBox With {.AutoSize = True}
    Friend ReadOnly lstGroups As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    ''' <summary>
    ''' Four columns are set in SetCaptions; the fourth has width 0 and holds the relation's Guid as
    ''' text.
    ''' </summary>
    Friend ReadOnly lwSplits As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
    Private ReadOnly SplitButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
    Friend ReadOnly btnAddSplit As New Button With {.AutoSize = True}
    Friend ReadOnly btnDeleteSplit As New Button With {.AutoSize = True}
    ''' <summary>
    ''' With RightToLeft the first control added sits rightmost.
    ''' </summary>
    Private ReadOnly Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
    Friend ReadOnly btnSave As New Button With {.AutoSize = True}
    Friend ReadOnly btnCancel As New Button With {.AutoSize = True}
    Friend ReadOnly btnPassword As New Button With {.AutoSize = True}

    Public Sub New()
        TabGroups.Controls.Add(lstGroups)
        TabSplit.Controls.Add(lwSplits)
        TabSplit.Controls.Add(SplitButtons)
        SplitButtons.Controls.AddRange({btnAddSplit, btnDeleteSplit})
        Tabs.TabPages.AddRange({TabGeneral, TabGroups, TabSplit})
        ' Gives Cancel at the far right, then Save, then the password button.
        Buttons.Controls.AddRange({btnCancel, btnSave, btnPassword})
        Controls.Add(Tabs)
        ' Buttons is added last, so it is docked to the bottom first and Tabs fills the space left
        ' above it.
        Controls.Add(Buttons)
        AddHandler txtDisplayName.TextChanged, Sub() RaiseEvent onDisplaynameChange(txtDisplayName.Text)
        AddHandler btnSave.Click, Sub() Save()
        AddHandler btnCancel.Click, Sub() RaiseEvent onClose()
        AddHandler btnPassword.Click, Sub() ChangePassword()
        AddHandler btnAddSplit.Click, Sub() EditSplit(Nothing)
        AddHandler btnDeleteSplit.Click, Sub() DeleteSplit()
        ' Only the first selected row is edited; a double click with nothing selected does
        ' nothing.
        AddHandler lwSplits.DoubleClick, Sub() If lwSplits.SelectedItems.Count > 0 Then EditSplit(lwSplits.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Shows the user; returns False when there is no user to edit.
    ''' </summary>
    Public Function Initialize(ByRef User As User) As Boolean
        ' Returns before _User is assigned, so a previously shown user stays in place.
        If User Is Nothing Then Return False
        _User = User
        Try
            ' SetCaptions clears the general tab before building it, so calling Initialize again
            ' does not stack a second field table.
            SetCaptions()
            txtLogin.Text = User.login
            txtDisplayName.Text = User.DisplayName
            txtEmail.Text = User.Email
            txtPhone.Text = User.Phone
            txtDescription.Text = User.Description
            txtEmployeeId.Text = User.EmployeeId
            txtLanguage.Text = User.LanguageKey
            txtCurrency.Text = User.CurrencyCode
            ' Assigning a value below the box's Minimum of 0 would throw, so negative values are
            ' shown as 0.
            numMaxApprove.Value = Math.Max(0, User.MaxApprove)
            chkEnabled.Checked = User.Enabled
            chkChangePassword.Checked = User.ChangePassword
            ' The users are loaded before the selection is set, since selecting by login needs the
            ' entries to be in the list.
            cboNextApprove.LoadUsers(True)
            If User.NextApprove IsNot Nothing Then cboNextApprove.SetSelectedByLogin(User.NextApprove.login)

            ' Cleared so that a repeated Initialize does not duplicate groups. Save later finds
            ' each group again by this item text.
            lstGroups.Items.Clear()
            For Each g As Usergroup In Session.AccessControl.Usergroups.Groups()
                lstGroups.Items.Add(g.Name, User.MemberOfGroup(g.Id))
            Next

            ' Without split support the tab is removed and LoadSplits is not called, so the split
            ' list stays empty.
            If Session.Users.CustomerUsesSplit() Then LoadSplits() Else Tabs.TabPages.Remove(TabSplit)
            Return True
        Catch ex As Exception
            ' Fields filled before the failure stay on screen, but the caller gets False.
            Session.Exceptions.Report("ctrlUser.Initialize():" & ex.Message, ex)
            Return False
        End Try
    End Function

    Private Sub SetCaptions()
        TabGeneral.Text = Session.Translate.GetText("USER")
        TabGroups.Text = Session.Translate.GetText("GROUPS")
        TabSplit.Text = Session.Translate.GetText("SPLIT")
        TabGeneral.Controls.Clear()
        TabGeneral.Controls.Add(FieldTable.Build(("USERLOGIN", txtLogin), ("NAME", txtDisplayName), ("EMAIL", txtEmail), ("PHONE", txtPhone),
                                                 ("DESCRIPTION", txtDescription), ("EMPLOYEEID", txtEmployeeId), ("LANGUAGE", txtLanguage),
                                                 ("CURRENCY", txtCurrency), ("MAX_APPR", numMaxApprove), ("NEXT_APPROVER", cboNextApprove),
                                                 ("ACTIVE", chkEnabled), ("PWD_MUSTCHANGE", chkChangePassword)))
        lwSplits.Columns.Clear()
        lwSplits.Columns.Add(Session.Translate.GetText("CREDITOR"), 150)
        lwSplits.Columns.Add(Session.Translate.GetText("FLOW"), 150)
        ' The split id is shown here; EditSplit passes it to the Split form and DeleteSplit shows
        ' it in its question.
        lwSplits.Columns.Add("SplitID", 100)
        ' The zero width hides the relation id; EditSplit and DeleteSplit parse this cell with
        ' Guid.Parse.
        lwSplits.Columns.Add("", 0)
        btnAddSplit.Text = Session.Translate.GetText("ADD")
        btnDeleteSplit.Text = Session.Translate.GetText("DELETE")
        btnSave.Text = Session.Translate.GetText("SAVE")
        btnCancel.Text = Session.Translate.GetText("CANCEL")
        btnPassword.Text = Session.Translate.GetText("CHANGE_PWD")
    End Sub

    Public Function getUser() As User
        Return _User
    End Function

    ''' <summary>
    ''' Lists the user's split relations: creditor, flow, split id, and the relation's id (hidden).
    ''' </summary>
    Public Sub LoadSplits()
        lwSplits.Items.Clear()
        ' Columns are read by position, 0 to 3, matching creditor, flow, split id and relation id.
        Dim ds As DataSet = Session.Users.getSplitsByUserId(_User.Id)
        ' A missing result or a result without tables leaves the list empty.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
        For Each row As DataRow In ds.Tables(0).Rows
            lwSplits.Items.Add(New ListViewItem({row(0).ToString, row(1).ToString, row(2).ToString, row(3).ToString}))
        Next
    End Sub

    ''' <summary>
    ''' Opens the Split form for a new relation (Nothing) or for the chosen row; the form saves and
    ''' calls LoadSplits.
    ''' </summary>
    Private Sub EditSplit(Item As ListViewItem)
        ' A new relation gets Guid.Empty and an empty split id; an existing one passes its hidden
        ' relation id and its split id.
        Using frm As New Split(If(Item Is Nothing, Guid.Empty, Guid.Parse(Item.SubItems(3).Text)), Me, If(Item Is Nothing, "", Item.SubItems(2).Text))
            If Item IsNot Nothing Then
                frm.KreditorCombo.Text = Item.SubItems(0).Text
                frm.FlowCombo.Text = Item.SubItems(1).Text
                frm.SplitTextBox.Text = Item.SubItems(2).Text
            End If
            ' Modal; Using disposes the form once it closes.
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub DeleteSplit()
        If lwSplits.SelectedItems.Count = 0 Then Return
        ' The question is the translated DELETE text, a space, the selected split id and a
        ' question mark. Only Yes goes on.
        If MessageBox.Show(Session.Translate.GetText("DELETE") & " " & lwSplits.SelectedItems(0).SubItems(2).Text & "?", Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Session.Users.deleteSplitRelation(Guid.Parse(lwSplits.SelectedItems(0).SubItems(3).Text))
            ' The list is reread from the database instead of removing the row locally.
            LoadSplits()
        End If
    End Sub

    Private Sub ChangePassword()
        Using frm As New frmChangeUserPassword
            frm.Initialize(_User)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the fields back, saves the user, then joins and leaves groups as the list is checked.
    ''' </summary>
    Private Sub Save()
        Try
            ' Only the display name and the e-mail are trimmed; the other texts are stored exactly
            ' as typed.
            _User.DisplayName = txtDisplayName.Text.Trim
            _User.Email = txtEmail.Text.Trim
            _User.Phone = txtPhone.Text
            _User.Description = txtDescription.Text
            _User.EmployeeId = txtEmployeeId.Text
            _User.LanguageKey = txtLanguage.Text
            _User.CurrencyCode = txtCurrency.Text
            _User.MaxApprove = CInt(numMaxApprove.Value)
            _User.Enabled = chkEnabled.Checked
            _User.ChangePassword = chkChangePassword.Checked
            ' No selected user stores Guid.Empty as the next approver.
            _User.NextApproveId = If(cboNextApprove.SelectedUser Is Nothing, Guid.Empty, cboNextApprove.SelectedUser.Id)
            ' The user is saved before any group change. An exception in the group loop below
            ' therefore leaves the user saved, with some groups possibly unchanged, and skips
            ' onClose.
            _User.Save()

            ' Groups are matched by the item text. A change is made only where the tick differs
            ' from the current membership, so unchanged rows cause no calls.
            For i As Integer = 0 To lstGroups.Items.Count - 1
                Dim group As Usergroup = Session.AccessControl.Usergroups.GetGroup(lstGroups.Items(i).ToString)
                If lstGroups.GetItemChecked(i) AndAlso Not _User.MemberOfGroup(group.Id) Then _User.JoinGroup(group.Name)
                If Not lstGroups.GetItemChecked(i) AndAlso _User.MemberOfGroup(group.Id) Then _User.LeaveGroup(group.Name)
            Next
            RaiseEvent onClose()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlUser.Save():" & ex.Message, ex)
        End Try
    End Sub
End Class
