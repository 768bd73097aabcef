' Lets the user pick a step-flow profile for the current invoice row from a combo box, optionally
' narrowed by a group combo, and reports each change through SelectedChanged. Initialize wires the
' session events once and fills the list. LoadProfiles rebuilds the items, while SetSelectedById
' reloads, finds a profile by Id, writes it into the invoice row and raises the event. The shared
' _DisableEvents flag silences the combo's own change and leave handlers while code fills or
' selects, so only deliberate changes raise SelectedChanged. _SelectedItem holds the last reported
' profile and survives reloads, so the choice can be restored; Readonly swaps the combo for a text
' box showing the profile name.
Option Strict On
Imports Syveza
Imports Syveza.BFOnline.Controls
Imports Infragistics.Win
Imports Syveza.BFOnline.Library.DTO

Public Class ctrlCBOSelectFlow

    ''' <summary>
    ''' Happens when selected flow is changed or cleared.
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <remarks></remarks>
    Public Event SelectedChanged(ByVal Item As Syveza.Entities.StepflowProfile)

    ''' <summary>
    ''' Set True around programmatic fills and selections so cboFlow_SelectedIndexChanged and
    ''' CboFlow_Leave return early; every path that sets it must reset it to False, or user changes
    ''' stop being reported.
    ''' </summary>
    Private _DisableEvents As Boolean = False
    ''' <summary>
    ''' Guards Initialize so the session handlers are attached once even when Initialize is called
    ''' repeatedly; attaching again would run each handler twice per session event.
    ''' </summary>
    Private _HandlersCreated As Boolean = False
    Private _FlowGroup As String = String.Empty
    ''' <summary>
    ''' The profile last reported through SelectedChanged, Nothing when there is no choice;
    ''' LoadProfiles uses it to restore the selection after rebuilding the list.
    ''' </summary>
    Private Property _SelectedItem As Syveza.Entities.StepflowProfile = Nothing

    ''' <summary>
    ''' Initializes the control.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Initialize()
        ' Group visibility and handlers are set on the first call only, while every call reloads
        ' the profiles; errors are reported to the session instead of being thrown to the caller.
        Try
            If Not _HandlersCreated Then
                ShowFlowGroups()
                _HandlersCreated = True

                ' When the session signals edited profiles, the list is rebuilt with all profiles
                ' and the current choice restored.
                AddHandler SharedSession.Session.Flow.onFlowProfilesEdited, AddressOf LoadProfiles
                ' Code can change the invoice's profile by Id; routing that through
                ' SetSelectedById keeps the combo, the invoice row and the event in step.
                AddHandler SharedSession.Session.Invoices.onFlowProfileChange, AddressOf onProfileChangedByCode
            End If

            LoadProfiles()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("CtrlCBOSeletectFlow.Initialize():" + ex.Message, ex)
        End Try
    End Sub

    Private Sub ShowFlowGroups()
        ' The group combo appears only when FlowShowCboGroup is "1" and the control is not in
        ' read-only mode.
        If SharedSession.Session.Configuration.GetKeyValue("FlowShowCboGroup") = "1" Then
            If Not txtReadonly.Visible Then
                cboFlowGroup.Visible = True
            Else
                cboFlowGroup.Visible = False
            End If
        Else

            cboFlowGroup.Visible = False
        End If
    End Sub

    Private Sub LoadProfiles()
        LoadProfiles(Syveza.Enumerations.CollectionLoadOption.ReturnAll)
    End Sub

    Private Sub onProfileChangedByCode(ByVal Profileid As Guid)
        SetSelectedById(Profileid)
    End Sub

    ''' <summary>
    ''' With FlowProfileTree set to "1", opening the list also shows a tree dialog, and on OK the
    ''' chosen profile is selected by Id as if picked from the combo.
    ''' </summary>
    Private Sub CboFlow_DropDown(sender As Object, e As EventArgs) Handles CboFlow.AfterDropDown
        If SharedSession.Session.Configuration.GetKeyValue("FlowProfileTree") = "1" Then
            CboFlow.DropDownStyle = DropDownStyle.Default
            Dim F As New frmStepflowprofilesTree
            F.Initialize()
            If F.ShowDialog(Me) = DialogResult.OK Then
                SetSelectedById(F.Selected.Id)
            End If
            F.Dispose()
            CboFlow.DropDownStyle = DropDownStyle.Default
        End If
    End Sub

    ''' <summary>
    ''' On focus loss, typed text is matched against each item's text ignoring case and surrounding
    ''' spaces; a match selects that item and raises SelectedChanged, while no match blanks the text
    ''' and empties the group list, leaving _SelectedItem unchanged. Example: typing " standard "
    ''' selects an item shown as "Standard".
    ''' </summary>
    Private Sub CboFlow_Leave(sender As Object, e As EventArgs) Handles CboFlow.Leave
        Dim S As String
        Dim MatchItem As Boolean = False

        If _DisableEvents Then Exit Sub
        Dim Vales = CboFlow.Items.GetEnumerator()
        While Vales.MoveNext()
            Dim Item As ValueListItem = Vales.Current
            S = Item.ToString.ToLower.Trim
            If S = CboFlow.Text.ToLower.Trim Then
                ' The flag is raised only around the assignment so ValueChanged stays silent, and
                ' the event is raised once explicitly below.
                _DisableEvents = True
                CboFlow.SelectedItem = Item
                _DisableEvents = False
                _SelectedItem = DirectCast(CboFlow.SelectedItem.DataValue, Syveza.Entities.StepflowProfile)
                RaiseEvent SelectedChanged(_SelectedItem)
                Exit Sub
            End If
        End While
        CboFlow.Text = String.Empty
        cboFlowGroup.Items.Clear()

    End Sub

    ''' <summary>
    ''' Loads flow profiles which correspons mode
    ''' </summary>
    ''' <param name="Mode">The flow profiles load mode.</param>
    ''' <remarks></remarks>
    Public Sub LoadProfiles(ByVal Mode As Syveza.Enumerations.CollectionLoadOption)
        ' Becomes True once any active, visible profile is seen, even when the group filter keeps
        ' it out of the list.
        Dim Owner As Boolean = False
        ' A blank entry with a Guid.Empty Id is always the first item, giving the user a "no flow"
        ' choice.
        Dim NoneProfile = New Syveza.Entities.StepflowProfile(SharedSession.Session)

        ' Events are off while the list is rebuilt, so clearing and restoring do not raise
        ' SelectedChanged.
        _DisableEvents = True
        CboFlow.Clear()
        CboFlow.Items.Clear()

        NoneProfile.Active = False
        NoneProfile.Id = Guid.Empty
        NoneProfile.Name = ""
        NoneProfile.StepFlowProfileType = Syveza.StepFlowProfileType.None

        CboFlow.Items.Add(NoneProfile)

        For Each Aps As Syveza.Entities.StepflowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Mode)
            If Aps.Active AndAlso Aps.Visible Then
                Owner = True
                ' With group text present, only profiles whose GroupName matches it ignoring case
                ' and surrounding spaces are added; empty group text adds every active, visible
                ' profile.
                If cboFlowGroup.Text.Trim <> "" Then
                    If Aps.GroupName.ToLower.Trim = cboFlowGroup.Text.ToLower.Trim Then
                        CboFlow.Items.Add(Aps)
                    End If
                Else
                    CboFlow.Items.Add(Aps)
                End If

                ' Restores the previous choice after a reload by setting the value to the
                ' profile itself.
                If _SelectedItem IsNot Nothing Then
                    If Aps.Id.Equals(_SelectedItem.Id) Then
                        CboFlow.Value = Aps
                    End If
                End If
            End If
        Next

        ' With no active, visible profile at all, the blank entry is selected.
        If Not Owner Then
            CboFlow.SelectedIndex = 0
        End If
        _DisableEvents = False
    End Sub

    ''' <summary>
    ''' Decides what will happen by executing a combobox in readonly mode.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property [Readonly] As Boolean
        Get
            Return txtReadonly.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Read-only mode hides both combos and the add button and shows txtReadonly, whose
            ' text SetSelectedById fills with the profile name.
            If Value = True Then
                txtReadonly.Visible = True
                CboFlow.Visible = False
                btnAddFlow.Visible = False
                CboFlow.Enabled = True
                cboFlowGroup.Visible = False
                cboFlowGroup.Items.Clear()
            Else
                txtReadonly.Visible = False


                ' The session lookups below run only at run time, not in the designer.
                If Not Me.DesignMode Then
                    ' The add button is shown when ADD_FLOW_BOOKKEEPER is "1", or else when the
                    ' API returns a user group named exactly "Bogholdere"; nothing here hides it,
                    ' so an earlier True stays.
                    If SharedSession.Session.Configuration.GetKeyValue("ADD_FLOW_BOOKKEEPER") = "1" Then
                        btnAddFlow.Visible = True
                    Else
                        Dim ugs As List(Of UserGroup) = SharedSession.Session.ApiClient.UserGroups_Get()
                        For Each ug In ugs
                            If ug.Name = "Bogholdere" Then
                                btnAddFlow.Visible = True
                            End If
                        Next
                    End If

                    CboFlow.Visible = True
                    CboFlow.Enabled = True

                    CboFlow.Top = 0
                    CboFlow.Left = 0

                    ' Group visibility is re-evaluated after txtReadonly is hidden, so the group
                    ' combo can reappear.
                    ShowFlowGroups()
                End If
            End If
        End Set
    End Property

    Private Sub CboFlow_Click(sender As Object, e As EventArgs) Handles CboFlow.Click
        ' A click re-enables change reporting even if an earlier programmatic step left the flag
        ' set.
        _DisableEvents = False
    End Sub

    ''' <summary>
    ''' Reports a choice only when it differs from _SelectedItem by Equals, so re-picking the same
    ''' profile raises nothing. The blank first item is a profile object, not Nothing, so picking it
    ''' reports a profile whose Id is Guid.Empty.
    ''' </summary>
    Private Sub cboFlow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFlow.ValueChanged

        Try
            If CboFlow.Items.Count = 0 Then Exit Sub
            If _DisableEvents Then Exit Sub

            If CboFlow.SelectedItem Is Nothing Then
                _SelectedItem = Nothing
                RaiseEvent SelectedChanged(Nothing)
                Exit Sub
            End If

            If _SelectedItem IsNot Nothing Then
                If _SelectedItem.Equals(DirectCast(CboFlow.SelectedItem.DataValue, Syveza.Entities.StepflowProfile)) Then Exit Sub
            End If

            _SelectedItem = DirectCast(CboFlow.SelectedItem.DataValue, Syveza.Entities.StepflowProfile)
            RaiseEvent SelectedChanged(_SelectedItem)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlCBOSelectFlow.SelectedIndexChanged():" + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Gets the currently selected profile Id.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedId As Guid
        Get
            ' Returning Nothing from a Guid property yields Guid.Empty, so callers see Guid.Empty
            ' both for no selection and for the blank entry.
            If _SelectedItem Is Nothing Then Return Nothing
            If _SelectedItem.Id.Equals(DBNull.Value) Then Return Nothing
            If _SelectedItem.Id.Equals(Guid.Empty) Then Return Nothing

            Return _SelectedItem.Id
        End Get
    End Property


    ''' <summary>
    ''' The currently selected StepFlowProfiles object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedItem() As Syveza.Entities.StepflowProfile
        Get
            Return _SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' If events are enabled, clearing the combo goes through the ValueChanged handler, which
    ''' reports Nothing before _SelectedItem is cleared here.
    ''' </summary>
    Public Sub ClearSelected()
        CboFlow.SelectedItem = Nothing
        _SelectedItem = Nothing
        cboFlowGroup.Items.Clear()
        txtReadonly.Text = ""
    End Sub

    ''' <summary>
    ''' Sets selected item in combobox to a specific item.
    ''' </summary>
    ''' <param name="FlowProfileId">The StepFlowProfiles id identifying specific item.</param>
    ''' <remarks></remarks>
    Public Sub SetSelectedById(ByVal FlowProfileId As Guid)
        Dim Profile As String
        Dim SearchFor As String

        ' Does nothing without a current invoice row, because a found Id is written into that
        ' row's FlowProfileId column.
        If SharedSession.Session.Invoices.CurrentRow Is Nothing Then Exit Sub

        cboFlowGroup.Items.Clear()

        ' Guid.Empty clears the choice without touching the invoice row or reloading the list.
        If FlowProfileId = Guid.Empty Then
            _SelectedItem = Nothing
            CboFlow.SelectedItem = Nothing
            _DisableEvents = False
            Exit Sub
        End If

        _DisableEvents = True

        ' Ensure the textbox, that displays readonly value is cleared out in the first place.
        txtReadonly.Text = ""

        ' Ensure combobox is filled out with stepflow profiles
        SearchFor = FlowProfileId.ToString()

        ' LoadProfiles uses ReturnAll and the current group filter, and sets _DisableEvents back
        ' to False when it finishes, so it is set again for the loop below.
        LoadProfiles()
        _DisableEvents = True
        ' Linear scan by Id over the rebuilt list; because the group filter applies, a profile
        ' outside the current group is not found.
        For Each Item As ValueListItem In CboFlow.Items
            Dim Aps As Syveza.Entities.StepflowProfile = DirectCast(Item.DataValue, Syveza.Entities.StepflowProfile)

            Profile = Aps.Id.ToString()
            SearchFor = FlowProfileId.ToString()

            If Aps.Id.Equals(FlowProfileId) Then
                ' Events are still disabled here, so SelectedChanged is raised once below instead
                ' of through ValueChanged.
                CboFlow.SelectedItem = Item

                SharedSession.Session.Invoices.CurrentRow("FlowProfileId") = Aps.Id
                txtReadonly.Text = Aps.Name
                _SelectedItem = Aps
                RaiseEvent SelectedChanged(_SelectedItem)
                _DisableEvents = False
                Exit Sub
            End If
        Next

        ' With no match, the selection is cleared silently: no SelectedChanged is raised and the
        ' invoice row keeps its old value.
        CboFlow.SelectedItem = Nothing
        _SelectedItem = Nothing
        _DisableEvents = False
    End Sub

    Public Property ShowButtons As Boolean
        Get
            Return btnFlow.Visible
        End Get
        Set(ByVal value As Boolean)
            btnFlow.Visible = value

            If value = False Then
            Else
            End If
        End Set
    End Property

    ''' <summary>
    ''' Re-runs SetSelectedById for the current profile, reloading the list and raising
    ''' SelectedChanged again even though the choice is unchanged; with no choice nothing happens.
    ''' </summary>
    Public Sub RefreshData()
        If _SelectedItem Is Nothing Then Exit Sub
        SetSelectedById(_SelectedItem.Id)
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        RefreshData()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RefreshData()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlow.Click
        Dim f As frmFlowSelector
        Dim SelectedProfile As Syveza.Entities.StepflowProfile
        Dim KreditorNummer As String = String.Empty

        Try
            ' The selector dialog is given the current row's "Kreditor" value; a missing row or
            ' column falls back to an empty string.
            KreditorNummer = SharedSession.Session.Invoices.CurrentRow.Item("Kreditor").ToString
        Catch ex As Exception
            KreditorNummer = String.Empty
        End Try

        f = New frmFlowSelector
        f.Initialize(KreditorNummer)

        SelectedProfile = Nothing
        If f.ShowDialog(Me) = DialogResult.OK Then
            SelectedProfile = f.SelectedProfile
        End If
        f.Dispose()

        ' Only an OK with a profile changes the selection, and it goes through SetSelectedById so
        ' the invoice row is updated too.
        If SelectedProfile IsNot Nothing Then
            SetSelectedById(SelectedProfile.Id)
        End If
    End Sub

    ''' <summary>
    ''' No reload happens here; the list refreshes only if the session raises onFlowProfilesEdited.
    ''' </summary>
    Private Sub btnAddFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFlow.Click
        Dim F = New frmEditStepFlowProfiles
        F.Initialize()
        F.ShowDialog(Me)
        F.Dispose()
    End Sub

    Public Property AllowAddNew As Boolean
        Get
            Return btnAddFlow.Visible
        End Get
        Set(ByVal value As Boolean)
            btnAddFlow.Visible = value
        End Set
    End Property

    Private Sub cboFlowGroup_DropDown(sender As Object, e As EventArgs) Handles cboFlowGroup.DropDown
        LoadFlowGroups()
    End Sub

    ''' <summary>
    ''' The group list is rebuilt on every drop-down from the distinct non-null group names in
    ''' stepflowprofiles, sorted, with a blank first entry that means no group filter; an error
    ''' while reading rows leaves whatever was added so far.
    ''' </summary>
    Private Sub LoadFlowGroups()
        Dim S As String = "select groupname from stepflowprofiles group by groupname having groupname is not null order by groupname"
        Dim Data As DataSet

        Cursor = Cursors.WaitCursor
        cboFlowGroup.Items.Clear()
        cboFlowGroup.Items.Add("")
        Data = SharedSession.Session.Invoices.ExecuteSQL(S)
        Try
            For Each Dr As DataRow In Data.Tables(0).Rows
                cboFlowGroup.Items.Add(Dr.Item("Groupname").ToString)
            Next
        Catch ex As Exception
            'Fejl
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Changing the group rebuilds the profile list filtered by it, and _SelectedItem is kept so
    ''' the previous choice is restored if that profile is still listed.
    ''' </summary>
    Private Sub cboFlowGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFlowGroup.SelectedIndexChanged
        LoadProfiles(Syveza.Enumerations.CollectionLoadOption.ReturnAll)
    End Sub

    Private Sub ctrlCBOSelectFlow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' The combo width is reset to 300 on every resize, whatever the control's size.
            CboFlow.Width = 300
        Catch ex As Exception

        End Try

    End Sub

End Class
