Imports Syveza.BFOnline.Library.DTO

''' <summary>
''' User control for administering step-flow profiles: a sortable, filterable list with add, edit
''' and delete; a master-approver setup (flow, currency, amount) stored as configuration keys; and
''' an admin-log tab shown only to users allowed to read logs.
''' </summary>
Public Class CtrlEditStepFlow
	''' <summary>
	''' Backing list for the list view, refilled by LoadProfiles. LoadListView filters and draws
	''' from it and never queries the service itself.
	''' </summary>
	Private _Profiles As New List(Of Syveza.Entities.StepflowProfile)
	''' <summary>
	''' Starts True and is cleared only at the end of InitializeMasterApprovers. Until then
	''' SaveMasterApprovers returns without writing or auditing anything.
	''' </summary>
	Private _Loading As Boolean = True

	Private lvwColumnSorter As ListViewColumnSorter

	''' <summary>
	''' Must be called by the host before use, since nothing here runs from the constructor. The
	''' first load is Static and keeps only active profiles.
	''' </summary>
	Public Sub Initialize()
		lvwColumnSorter = New ListViewColumnSorter

		SetCaptions()
		LoadProfiles(Enumerations.CollectionLoadOption.Static)
		LoadListView()
		InitializeMasterApprovers()
		lw.ListViewItemSorter = lvwColumnSorter
		btnSaveMasterFlows.Text = SharedSession.Session.Translate.GetText("save")

		' Without Read access on SHOWLOGS the log tab is removed entirely. Every later log refresh
		' first checks that the tab is still in StepFlowTabs, so the log control is touched only
		' when it was initialised here.
		If CType(SharedSession.Session.AccessControl.Permissions.GetPermission("SHOWLOGS"), Syveza.Entities.AccessProfile).Read Then
			CtrlAdminLog1.InitializeData(Syveza.AdminLogActionType.StepflowProfile, False)
		Else
			StepFlowTabs.Controls.Remove(TabLog)
		End If
	End Sub

	Private Sub SetCaptions()
		' Column order here (name, users, type, then colGroup) must match the sub-item order
		' written in LoadListView.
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
		TabLog.Text = SharedSession.Session.Translate.GetText("LOG")
		btnShowAll.Text = SharedSession.Session.Translate.GetText("SHOW_ALL")
		' The search box starts out showing its placeholder as real text. The Enter and Leave
		' handlers below swap it out and back.
		txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_FLOWS_PLACEHOLDER")
	End Sub

#Region "Master approvers procedure"
    ''' <summary>
    ''' Fills the master-approver tab from the three MASTERAPPR* configuration keys, then clears
    ''' _Loading.
    ''' </summary>
    Private Sub InitializeMasterApprovers()
        Dim masterapprCurrency As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRCURRENCY")
        For Each er As Syveza.Entities.ExchangeRate In SharedSession.Session.ExchangeRate.GetExchangeRates
            CboCurrency.Items.Add(er)
            ' Only the exchange-rate code is upper-cased, so a stored value such as "EUR" matches
            ' codes "eur" or "EUR", but a stored "eur" matches nothing. If several rates match,
            ' the last one stays selected.
            If masterapprCurrency = er.Code.ToUpper Then CboCurrency.SelectedItem = er
        Next

        txtMasterApprAmount.Text = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRAMOUNT")

        LoadcboFlows()
        Dim masterapprFlowId As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRFLOWID")
        ' An empty id leaves the blank entry unselected. A malformed id makes the Guid constructor
        ' throw, and the empty Catch absorbs it, leaving the flow combo with no selection.
        If masterapprFlowId <> "" Then
            Try
                Dim mfp As Syveza.Entities.StepflowProfile = SharedSession.Session.Flow.GetStepFlowprofileById(New Guid(masterapprFlowId))
                If mfp IsNot Nothing Then
                    ' The combo holds only the active, visible profiles added by LoadcboFlows. The
                    ' selection takes effect only if one of those items is equal to the profile
                    ' fetched here.
                    cboMasterFlow.SelectedItem = mfp
                End If
            Catch ex As Exception
            End Try
        End If
        _Loading = False
    End Sub

    Private Sub LoadcboFlows()
        cboMasterFlow.Items.Clear()
        ' The blank first entry lets the user choose no master flow. SaveMasterApprovers reads an
        ' empty Text as "no flow" and stores an empty id.
        cboMasterFlow.Items.Add("")
        For Each p As Syveza.Entities.StepflowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Syveza.Enumerations.CollectionLoadOption.Dynamic)
            If p.Active AndAlso p.Visible Then
                cboMasterFlow.Items.Add(p)
            End If
        Next
    End Sub

	''' <summary>
	''' Reads all three stored values before overwriting them. It writes one audit entry per value
	''' that differs from what is on screen, then writes all three keys whether or not anything
	''' changed.
	''' </summary>
	Private Sub SaveMasterApprovers()
		' Don't save anything while we are loading because it conflicts with auditing changes
		' Because of that annoying event handlers (event CboCurrency_SelectedIndexChanged etc.)
		' don't handle anything as they should when loading because of component's design
		If _Loading Then Return

		Dim FlowId As String = String.Empty
		Dim FlowName As String = String.Empty

		If cboMasterFlow.Text <> "" Then
			Dim MasterFP As Syveza.Entities.StepflowProfile = CType(cboMasterFlow.SelectedItem, Syveza.Entities.StepflowProfile)
			FlowId = MasterFP.Id.ToString()
			FlowName = MasterFP.Name
		End If
		' Stays Nothing when no flow id was stored or the stored id no longer resolves to a
		' profile. The audit then records no old name.
		Dim oldFlowName As String = Nothing
		Dim oldFlowId As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRFLOWID")
		Dim oldCurrency As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRCURRENCY")
		Dim oldAmount As String = SharedSession.Session.Configuration.GetKeyValue("MASTERAPPRAMOUNT")
		If oldFLowId <> Nothing Andalso oldFlowId <> "" Then
			Dim fp As Syveza.Entities.StepflowProfile = SharedSession.Session.Flow.GetStepFlowprofileById(New Guid(oldFLowId))
			If fp IsNot Nothing Then
				oldFlowName = fp.Name
			End If
		End If

		' The comparison is on ids, not names. Example: stored "" and a flow now chosen gives an
		' audit from Nothing to that flow's name.
		If oldFlowId <> flowId Then
			SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.EditEvent,
														AdminLogInfo.ActionTypes.StepflowProfile,
														oldFlowName,
														FlowName,
														"StepFlowMasterFlow",
														"MasterApprovalFlowId",
														Nothing)
		End If
		' Example: stored "EUR" with "USD" in the combo gives one currency audit, old "EUR" and
		' new "USD".
		If oldCurrency <> CboCurrency.Text Then
			SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.EditEvent,
														AdminLogInfo.ActionTypes.StepflowProfile,
														oldCurrency,
														CboCurrency.Text,
														"StepFlowMasterCurrency",
														"MasterApprovalFlowId",
														Nothing)
		End If
		' The amount is compared as text. The Leave handler has already normalised it to an
		' integer string, so "0042" typed and left becomes "42" before this check.
		If oldAmount <> txtMasterApprAmount.Text Then
			SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.EditEvent,
														AdminLogInfo.ActionTypes.StepflowProfile,
														oldAmount,
														txtMasterApprAmount.Text,
														"StepFlowMasterApprovalAmount",
														"MasterApprovalFlowId",
														Nothing)
		End If

		SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRFLOWID", FlowId)
		SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRCURRENCY", CboCurrency.Text)
		SharedSession.Session.Configuration.SetKeyValue("MASTERAPPRAMOUNT", txtMasterApprAmount.Text)
	End Sub
#End Region

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        AddProfile()
    End Sub

    ''' <summary>
    ''' Saves a placeholder profile first so that it has a row to select, then opens the editor on
    ''' it. If the editor is cancelled, the profile is deleted again.
    ''' </summary>
    Private Sub AddProfile()
        Dim p As New Syveza.Entities.StepflowProfile(SharedSession.Session)
        Dim newProfileId As Guid = Guid.NewGuid()

        p.Active = True
        p.Id = newProfileId
        ' The suffix comes from a second Guid, not newProfileId, written as 32 hex digits without
        ' dashes, which keeps the temporary name distinct. EditCurrentProfile(True) blanks it
        ' before the dialog opens anyway.
        p.Name = SharedSession.Session.Translate.GetText("NEW") + " (" + Guid.NewGuid().ToString("N") + ")"
        p.StepFlowProfileType = Syveza.StepFlowProfileType.Default

        SharedSession.Session.Flow.SaveStepFlowProfile(p)

        ' Now find the list item that was added
        '
        LoadProfiles(Enumerations.CollectionLoadOption.Dynamic)
        LoadListView()

        ' Rows are matched by the Id of the profile held in each Tag. If the new profile is not
        ' visible, no row matches and the loop ends without opening the editor.
        For Each item As ListViewItem In lw.Items
            If CType(item.Tag, Syveza.Entities.StepflowProfile).Id.Equals(newProfileId) Then
                lw.SelectedItems.Clear()
                item.Selected = True

                If Not EditCurrentProfile(True) Then
                    SharedSession.Session.Flow.DeleteStepFlowProfile(newProfileId)
                    LoadProfiles(Enumerations.CollectionLoadOption.Dynamic)
                    LoadListView()
					' If user canceled add - update admin log as profile was added and now it's removed
					If StepFlowTabs.Controls.Contains(TabLog) Then
						CtrlAdminLog1.InitializeData(Syveza.AdminLogActionType.StepflowProfile, False)
					End If
				End If

				Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' A null or empty filter shows everything in _Profiles. Otherwise the match is a
    ''' case-insensitive substring of the name; for example, "pay" matches "Payables Flow".
    ''' </summary>
    Private Sub LoadListView(Optional ByVal Filter As String = Nothing)
        lw.Items.Clear()
        Dim FilteredProfilesList As List(Of Syveza.Entities.StepflowProfile) = _Profiles
        If Not String.IsNullOrEmpty(Filter) Then
            FilteredProfilesList = (From p In FilteredProfilesList Where p.Name.ToLower.Contains(Filter.ToLower)).ToList
        End If
        For Each p As Syveza.Entities.StepflowProfile In FilteredProfilesList
            ' Profiles with Visible False are never shown, even under Show All.
            If p.Visible Then
                Dim item As ListViewItem = lw.Items.Add(p.Name)
                If p.Active Then
                    item.ImageIndex = 0      ' Set active flow icon index
                    item.StateImageIndex = 0
                Else
                    item.ImageIndex = 1      ' Set inactive flow icon index
                    item.StateImageIndex = 1
                End If

                item.SubItems.Add(p.UserCount.ToString)
                item.SubItems.Add(p.StepFlowProfileType.ToString)
                item.SubItems.Add(p.GroupName)
                ' The row keeps a reference to the profile object, and edit and delete read it
                ' back from Tag rather than looking it up again.
                item.Tag = p
            End If
        Next
    End Sub

    ''' <summary>
    ''' With WithActive False, only profiles whose Active flag is True are kept. True keeps the
    ''' whole list, inactive ones included.
    ''' </summary>
    Private Sub LoadProfiles(LoadOption As Enumerations.CollectionLoadOption, Optional WithActive As Boolean = False)
        Dim Profiles As List(Of Syveza.Entities.StepflowProfile) = SharedSession.Session.Flow.GetStepFlowProfiles(LoadOption)
        If Not WithActive Then
            _Profiles = (From profile In Profiles
                         Where profile.Active = True
                         Select profile).ToList
        Else
            _Profiles = Profiles
        End If
    End Sub

	Private Sub lw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lw.ColumnClick
		' Clicking the current sort column flips its direction. Clicking any other column restarts
		' at ascending.
		If e.Column = lvwColumnSorter.SortColumn Then
			If lvwColumnSorter.Order = SortOrder.Ascending Then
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

	Private Sub lw_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.DoubleClick
		EditCurrentProfile(False)
	End Sub

    ''' <summary>
    ''' Returns True only when the dialog closes with OK. Callers use False to mean nothing was
    ''' saved, and AddProfile then deletes its placeholder.
    ''' </summary>
    Private Function EditCurrentProfile(ByVal ClearName As Boolean) As Boolean
        If lw.Items.Count > 0 AndAlso lw.SelectedItems.Count > 0 Then
            Using f As New frmAddStepFlowProfile
				Cursor = Cursors.WaitCursor

				Dim activeStepFlow As Syveza.Entities.StepflowProfile = lw.SelectedItems(0).Tag
                ' This blanks the name on the in-memory profile object stored in the row's Tag,
                ' not a copy.
                If ClearName Then activeStepFlow.Name = ""
                f.Initialize(activeStepFlow)
				Cursor = Cursors.Default

                If f.ShowDialog(Me) = DialogResult.OK Then
                    ' Reloading after an edit or delete is Dynamic and active-only, so a list
                    ' widened by Show All drops back to active profiles.
                    LoadProfiles(Enumerations.CollectionLoadOption.Dynamic)
                    LoadListView()

					' Because changes in DB are made by parent form we need to initialize audit log again
					If StepFlowTabs.Controls.Contains(TabLog) Then
						CtrlAdminLog1.InitializeData(Syveza.AdminLogActionType.StepflowProfile, False)
					End If

					Return True
                End If
            End Using
        End If

        Return False
    End Function

    Private Sub lw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        ' Enter opens the editor and Delete asks to delete. Both act on the first selected row.
        If e.KeyCode = Keys.Enter Then
            EditCurrentProfile(False)
        End If
        If e.KeyCode = Keys.Delete Then
            DeleteStepFlowProfile()
        End If
    End Sub

    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click
        EditCurrentProfile(False)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        DeleteStepFlowProfile()
    End Sub

	Private Sub DeleteStepFlowProfile()
		If lw.Items.Count = 0 Then Return
		If lw.SelectedItems.Count = 0 Then Return

		Dim p As Syveza.Entities.StepflowProfile = lw.SelectedItems.Item(0).Tag

		' Deletion proceeds only on Yes. Closing the box any other way does nothing.
		Dim result = MessageBox.Show(SharedSession.Session.Translate.GetText("DELETE") + " " + p.Name + "?", SharedSession.Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

		If result = DialogResult.Yes Then
			SharedSession.Session.Flow.DeleteStepFlowProfile(p.Id)
			SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.DeleteEvent,
														AdminLogInfo.ActionTypes.StepflowProfile,
														p.Name,
														Nothing,
														String.Format("StepflowProfile: {0}", p.Id),
														Nothing,
														Nothing)

			LoadProfiles(Enumerations.CollectionLoadOption.Dynamic)
			LoadListView()
			' Notifies other listeners on the Flow service that the profile set has changed. The
			' edit path does not make this call.
			SharedSession.Session.Flow.FireonFlowProfilesEdited()

			' Because changes in DB are made by parent form we need to initialize audit log again
			If StepFlowTabs.Controls.Contains(TabLog) Then
				CtrlAdminLog1.InitializeData(Syveza.AdminLogActionType.StepflowProfile, False)
			End If
		End If
	End Sub

    Private Sub txtMasterApprAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMasterApprAmount.Leave
        ' Unparsable input becomes 0. Examples: "12.5" and "1,000" both become "0", while " 42 "
        ' becomes "42".
        Dim amnt As Integer = 0
        Integer.TryParse(txtMasterApprAmount.Text, amnt)
        txtMasterApprAmount.Text = amnt.ToString()
    End Sub

    Private Sub cboFlow_SelectedChanged(Item As Syveza.Entities.StepflowProfile)
        ' Nothing - will be made on save
    End Sub

    Private Sub CboCurrency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCurrency.SelectedIndexChanged
        ' Nothing - will be made on save
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
    End Sub

	Private Sub btnSaveMasterFlows_Click(sender As Object, e As EventArgs) Handles btnSaveMasterFlows.Click
		' Refreshing the log afterwards makes any audit entries written by the save appear at
		' once.
		SaveMasterApprovers()
		If StepFlowTabs.Controls.Contains(TabLog) Then
			CtrlAdminLog1.InitializeData(Syveza.AdminLogActionType.StepflowProfile, False)
		End If
	End Sub

	Private Sub btnShowAll_Click(sender As Object, e As EventArgs) Handles btnShowAll.Click
        ' Reloads with inactive profiles included. They are drawn with image index 1.
        LoadProfiles(Enumerations.CollectionLoadOption.Static, True)
        LoadListView()
    End Sub

    Private Sub txtSearchBox_Enter(sender As Object, e As EventArgs) Handles txtSearchBox.Enter
        ' Focusing the box always clears it, so any earlier search text is lost along with the
        ' placeholder.
        txtSearchBox.Text = ""
    End Sub

    Private Sub txtSearchBox_Leave(sender As Object, e As EventArgs) Handles txtSearchBox.Leave
        ' Restores the placeholder only when the box is left blank or whitespace. Real search text
        ' stays.
        If String.IsNullOrWhiteSpace(txtSearchBox.Text) Then
            txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_FLOWS_PLACEHOLDER")
        End If
    End Sub

    Private Sub txtSearchBox_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Filters the profiles already in _Profiles without reloading, so after Show All the
            ' search covers inactive profiles too. Pressing Enter on an empty box shows the whole
            ' list again.
            LoadListView(txtSearchBox.Text)
        End If
    End Sub
End Class
