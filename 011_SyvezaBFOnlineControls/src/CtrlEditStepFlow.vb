' Lets a user manage step-flow profiles and the master-approver settings that are kept in session
' configuration. Initialize must run first: it creates the sorter, sets translated captions,
' force-reloads the profiles into _Profiles, builds the rows from them, then fills the
' master-approver controls and only then clears _Loading. Adding, editing and deleting each change
' profiles through SharedSession.Session.Flow and then rebuild the rows from a forced reload, so
' the rows keep following _Profiles. Each row's Tag holds its StepflowProfile, and edit and delete
' read it back from the first selected row. Master-approver values reach configuration only
' through the save button.
Option Explicit On
Imports Syveza.Entities

'
' This control is used for invoice flow editing.
'
Public Class CtrlEditStepFlow
    Inherits UserControl

    ''' <summary>
    ''' Replaced as a whole by LoadProfiles, and LoadListView builds rows only from it, so it must
    ''' be reloaded before the rows are rebuilt.
    ''' </summary>
    Private _Profiles As New List(Of StepflowProfile)
    ''' <summary>
    ''' Starts True so that SaveMasterApprovers does nothing until InitializeMasterApprovers has
    ''' filled the controls and cleared it at its very end.
    ''' </summary>
    Private _Loading As Boolean = True
    ''' <summary>
    ''' Keeps the current sort column and direction between column clicks, and lw_ColumnClick reads
    ''' it without a null check.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter

    Public Sub Initialize()
        lvwColumnSorter = New ListViewColumnSorter

        SetCaptions()
        LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
        LoadListView()
        InitializeMasterApprovers()

        ' The sorter is attached only after the first fill, so the initial rows are added in the
        ' order of _Profiles.
        lw.ListViewItemSorter = lvwColumnSorter
        btnSaveMasterFlows.Text = SharedSession.Session.Translate.GetText("save")
    End Sub

    Private Sub SetCaptions()
        lw.Columns(0).Text = SharedSession.Session.Translate.GetText("NAME")
        lw.Columns(1).Text = SharedSession.Session.Translate.GetText("USERS")
        lw.Columns(2).Text = SharedSession.Session.Translate.GetText("TYPE")

        btnAdd.Text = SharedSession.Session.Translate.GetText("ADD")
        btnEdit.Text = SharedSession.Session.Translate.GetText("EDIT")
        btnDelete.Text = SharedSession.Session.Translate.GetText("DELETE")

        TabFlows.Text = SharedSession.Session.Translate.GetText("PROFILES")
        TabMasterApprovers.Text = SharedSession.Session.Translate.GetText("MASTERAPPROVERS")
        lblMasterText.Text = SharedSession.Session.Translate.GetText("MASTERAPPRTEXT")
        colGroup.Text = SharedSession.Session.Translate.GetText("GROUP")
    End Sub

    Private Sub InitializeMasterApprovers()
        ' The stored value is not upper-cased, so it only matches when it is stored in upper case:
        ' "EUR" matches a rate code of "eur" or "EUR", but "eur" matches neither.
        Dim curr As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRCURRENCY")

        ' Every rate is added, and if several codes match, the last one stays selected.
        For Each Erate As ExchangeRate In SharedSession.Session.ExchangeRate.GetExchangeRates
            CboCurrency.Items.Add(Erate)
            If curr = Erate.Code.ToUpper Then
                CboCurrency.SelectedItem = Erate
            End If
        Next

        txtMasterApprAmount.Text = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRAMOUNT")
        ' The flow combo must be filled before the saved flow can be selected below.
        LoadcboFlows()

        ' An empty id leaves the blank entry selected. A malformed id makes New Guid throw, and
        ' the empty Catch leaves the selection unchanged.
        Dim mestr As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRFLOWID")
        If mestr <> "" Then
            Try
                Dim FlowProf As StepflowProfile = SharedSession.Session.Flow.GetStepFlowprofileById(New Guid(mestr))
                If Not FlowProf Is Nothing Then
                    cboMasterFlow.SelectedItem = FlowProf
                End If
            Catch ex As Exception

            End Try
        End If

        _Loading = False
    End Sub

    Private Sub LoadcboFlows()
        cboMasterFlow.Items.Clear()
        ' The leading empty entry stands for "no master flow"; SaveMasterApprovers sees empty Text
        ' and stores an empty id.
        cboMasterFlow.Items.Add("")

        For Each OneFlow As StepflowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.UseCache)
            cboMasterFlow.Items.Add(OneFlow)
        Next
    End Sub

    Private Sub SaveMasterApprovers()
        If _Loading = True Then Return

        Dim profid As String = String.Empty
        ' Non-empty Text is taken to mean that the selected item is a StepflowProfile.
        If cboMasterFlow.Text <> "" Then
            Dim FlowProf As StepflowProfile = cboMasterFlow.SelectedItem
            profid = FlowProf.Id.ToString
        End If
        SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRFLOWID", profid)
        ' Saved as the combo's text, which InitializeMasterApprovers later compares with
        ' upper-cased rate codes.
        SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRCURRENCY", CboCurrency.Text)
        ' Saved as typed; the amount is only made an integer when focus leaves the box.
        SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRAMOUNT", txtMasterApprAmount.Text)

    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        AddProfile()
    End Sub

    ''' <summary>
    ''' The new, blank-named profile is saved before the editor opens, so it stays saved even when
    ''' the user cancels the editor.
    ''' </summary>
    Private Sub AddProfile()
        Dim step_flow As New StepflowProfile(SharedSession.Session)
        Dim id As Guid = Guid.NewGuid
        step_flow.Active = True
        step_flow.Id = id
        step_flow.Name = ""
        step_flow.StepFlowProfileType = StepFlowProfileType.StepFlow
        SharedSession.Session.Flow.SaveStepFlowProfile(step_flow)

        LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
        LoadListView()

        ' The rows were rebuilt, so the new profile is found by Id. If it is not visible it gets
        ' no row and the editor is not opened.
        For Each Item As ListViewItem In lw.Items
            Dim prf As StepflowProfile = Item.Tag
            If prf.Id.Equals(id) Then
                ' EditCurrentProfile edits SelectedItems(0), so the other selections are cleared
                ' first to make the new row that item.
                lw.SelectedItems.Clear()
                Item.Selected = True
                EditCurrentProfile()
                ' The editor reloads the list; Mono's item collection goes on over the new items.
                Exit For
            End If
        Next
    End Sub

    Private Sub LoadListView()
        lw.Items.Clear()
        For Each step_flow As StepflowProfile In _Profiles
            ' Hidden profiles get no row, so _Profiles can hold more entries than the rows shown.
            If step_flow.Visible = True Then
                Dim l As ListViewItem = lw.Items.Add(step_flow.Name)
                If step_flow.Active = True Then
                    ' Image 0 marks an active profile and image 1 an inactive one, for both image
                    ' slots.
                    l.ImageIndex = 0
                    l.StateImageIndex = 0
                Else
                    l.ImageIndex = 1
                    l.StateImageIndex = 1
                End If
                ' The sub-items follow the column order: users count, the fixed type "StepFlow",
                ' then the group name.
                l.SubItems.Add(step_flow.Users.Count.ToString)
                l.SubItems.Add("StepFlow")
                l.SubItems.Add(step_flow.GroupName)
                l.Tag = step_flow
            End If
        Next
    End Sub

    Private Sub LoadProfiles(ByVal LoadOption As Enumerations.CollectionLoadOption)
        _Profiles = SharedSession.Session.Flow.GetStepFlowProfiles(LoadOption)
    End Sub

    Private Sub lw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lw.ColumnClick
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lw.Sort()
    End Sub

    Private Sub lw_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lw.DoubleClick
        EditCurrentProfile()
    End Sub

    Private Sub EditCurrentProfile()
        If lw.Items.Count = 0 Then Return
        If lw.SelectedItems.Count = 0 Then Return

        ' The cursor is reset before ShowDialog, so the wait cursor covers only the dialog's
        ' Initialize.
        Cursor = Cursors.WaitCursor
        ' Only the first selected row is edited when several are selected.
        Dim step_flow As StepflowProfile = lw.SelectedItems(0).Tag
        Dim _Add As New frmAddStepFlowProfile
        _Add.Initialize(step_flow)

        Cursor = Cursors.Default
        ' Any result other than OK leaves the rows as they were.
        If _Add.ShowDialog(Me) = DialogResult.OK Then
            ' Reloaded from the database, because the profile cache does not see the saved values.
            LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
            LoadListView()
        End If
    End Sub

    Private Sub lw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        ' Enter and Delete run the same paths as the Edit and Delete buttons.
        If e.KeyCode = Keys.Enter Then EditCurrentProfile()
        If e.KeyCode = Keys.Delete Then DeleteStepFlowProfile()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        EditCurrentProfile()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteStepFlowProfile()
    End Sub

    Private Sub DeleteStepFlowProfile()
        If lw.Items.Count = 0 Then Return
        If lw.SelectedItems.Count = 0 Then Return

        Dim step_flow As StepflowProfile = lw.SelectedItems(0).Tag
        ' The prompt is the translated "DELETE", then the profile name, then "?".
        If MessageBox.Show(SharedSession.Session.Translate.GetText("DELETE") & " " & step_flow.Name & "?", SharedSession.Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SharedSession.Session.Flow.DeleteStepFlowProfile(step_flow.Id)
            LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
            LoadListView()
            ' Listeners are notified only after the deletion and the reload are done.
            SharedSession.Session.Flow.FireonFlowProfilesEdited()
        End If
    End Sub

    Private Sub txtMasterApprAmount_Leave(sender As Object, e As EventArgs) Handles txtMasterApprAmount.Leave
        ' TryParse leaves 0 on failure, so "abc" or "12.5" becomes "0", while " 42 " becomes "42".
        Dim amt As Integer = 0
        Int32.TryParse(txtMasterApprAmount.Text, amt)
        txtMasterApprAmount.Text = amt.ToString
    End Sub

    Private Sub cboFlow_SelectedChanged(Item As StepflowProfile)
    End Sub

    Private Sub CboCurrency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCurrency.SelectedIndexChanged
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
    End Sub

    Private Sub btnSaveMasterFlows_Click(sender As Object, e As EventArgs) Handles btnSaveMasterFlows.Click
        ' This is the only place where the master-approver settings are written back.
        SaveMasterApprovers()
    End Sub
End Class
