' Provides a user control for choosing a step flow profile. The choice can come from a combo box,
' which can be filtered by group, or from a tree dialog or a selector dialog. Initialize hooks the
' session events once and fills the list. LoadProfiles, SetSelectedById and
' SetTemplateSelectedById share _SelectedItem and _DisableEvents, so reloads done by code keep the
' current pick without raising SelectedChanged, while changes made by the user do raise it.
' SetSelectedById also writes the chosen id into the current invoice row. The Readonly property
' swaps the combo for a text box that shows the chosen name.
Imports Syveza.BFOnline.Library

Public Class ctrlCBOSelectFlow

    Public Event SelectedChanged(ByVal Item As Syveza.Entities.StepFlowProfile)

    ''' <summary>
    ''' Set True by LoadProfiles and both Set*ById methods and cleared by a user click on the list
    ''' or by entering it. While True, SelectedIndexChanged raises nothing and Leave does not match
    ''' typed text, so programmatic selection changes stay silent.
    ''' </summary>
    Private _DisableEvents As Boolean = False
    ''' <summary>
    ''' Makes Initialize attach the session handlers only once, so repeated calls reload the list
    ''' without subscribing LoadProfiles and onProfileChangedByCode a second time.
    ''' </summary>
    Private _HandlersCreated As Boolean = False
    Private _FlowGroup As String = String.Empty
    Private WithEvents _SelectedItem As Syveza.Entities.StepFlowProfile = Nothing


    ''' <summary>
    ''' Must run before use. The first call sets the group combo's visibility and subscribes to
    ''' profile edits (reload from cache) and to invoice profile changes (select by id). Every call
    ''' reloads the list.
    ''' </summary>
    Public Sub Initialize()
        Try
            If _HandlersCreated = False Then
                ShowFlowGroups()
                _HandlersCreated = True
                AddHandler SharedSession.Session.Flow.onFlowProfilesEdited, AddressOf LoadProfiles
                AddHandler SharedSession.Session.Invoices.onFlowProfileChange, AddressOf onProfileChangedByCode
            End If
            LoadProfiles()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("CtrlCBOSeletectFlow.Initialize():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The group combo shows only when the configuration key is "1" and the read-only text box is
    ''' hidden; in every other case it stays hidden.
    ''' </summary>
    Private Sub ShowFlowGroups()
        'Condition allows to se groups by stepflowgroup
        If SharedSession.Session.Configuration.GetKeyValue("FlowShowCboGroup") = "1" Then
            If txtReadonly.Visible = False Then
                cboFlowGroup.Visible = True
            Else
                cboFlowGroup.Visible = False
            End If
        Else
            cboFlowGroup.Visible = False
        End If
    End Sub

    Private Sub LoadProfiles()
        LoadProfiles(Enumerations.CollectionLoadOption.UseCache)
    End Sub

    ''' <summary>
    ''' Goes through SetSelectedById, so it does nothing while no invoice row is current, and it
    ''' raises SelectedChanged once the id is found.
    ''' </summary>
    Private Sub onProfileChangedByCode(ByVal Profileid As Guid)
        SetSelectedById(Profileid)
    End Sub
    Private Sub CboFlow_DropDown(sender As System.Object, e As System.EventArgs) Handles CboFlow.DropDown
        If SharedSession.Session.Configuration.GetKeyValue("FlowProfileTree") = "1" Then
            ' The list closes and the tree opens once the combo has ended the click (under Mono a
            ' dialog shown inside this event leaves the combo handling the click on a stale list,
            ' and the list is shown only after this event).
            BeginInvoke(New MethodInvoker(AddressOf ShowFlowTree))
        End If
    End Sub

    ''' <summary>
    ''' Closing the list first keeps the drop-down from staying open behind the modal tree. A
    ''' cancelled dialog leaves the selection as it was.
    ''' </summary>
    Private Sub ShowFlowTree()
        CboFlow.DroppedDown = False
        Dim flowtree As New frmStepflowprofilesTree
        flowtree.Initialize()
        If flowtree.ShowDialog(Me) = DialogResult.OK Then
            SetSelectedById(flowtree.Selected.Id)
        End If
    End Sub

    ''' <summary>
    ''' Accepts typed text only if it matches an item's display text, ignoring case and outer
    ''' spaces; " Approval " matches an item shown as "approval". Text that matches nothing is wiped
    ''' and the group list is emptied.
    ''' </summary>
    Private Sub CboFlow_Leave(sender As System.Object, e As System.EventArgs) Handles CboFlow.Leave
        Dim Selected As Boolean = False
        If _DisableEvents = True Then Exit Sub
        For Each Item As Syveza.Entities.StepflowProfile In CboFlow.Items
            If Item.ToString.ToLower.Trim = CboFlow.Text.ToLower.Trim Then
                CboFlow.SelectedItem = Item
                Exit Sub
            End If
        Next
        CboFlow.Text = String.Empty
        Me.cboFlowGroup.Items.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the list with a blank placeholder at index 0 (empty id, inactive), then every
    ''' active and visible profile, limited to the typed group when the group text is not blank.
    ''' Events stay disabled afterwards until the user clicks or enters the combo.
    ''' </summary>
    Sub LoadProfiles(ByVal Mode As Enumerations.CollectionLoadOption)
        _DisableEvents = True
        CboFlow.Items.Clear()
        Dim flowtemplate As New Syveza.Entities.StepFlowProfile(SharedSession.Session)
        flowtemplate.Active = False
        flowtemplate.Id = Guid.Empty
        flowtemplate.Name = ""
        flowtemplate.StepFlowProfileType = StepFlowProfileType.StepFlow
        CboFlow.Items.Add(flowtemplate)

        For Each Item As Syveza.Entities.StepFlowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Mode)
            If Item.Active = True AndAlso Item.Visible = True Then
                If cboFlowGroup.Text.Trim <> "" Then
                    If Item.GroupName.ToLower.Trim = cboFlowGroup.Text.ToLower.Trim Then
                        CboFlow.Items.Add(Item)
                    End If
                Else
                    CboFlow.Items.Add(Item)
                End If
                ' The reloaded instance of the selected profile replaces the stored one, so the
                ' lines after the loop select it.
                If Not _SelectedItem Is Nothing Then
                    If Item.Id.Equals(_SelectedItem.Id) Then
                        CboFlow.SelectedItem = Item
                        _SelectedItem = Item
                    End If
                End If
            End If
        Next
        ' Resets to the placeholder, then reapplies the stored profile, which is the reloaded
        ' instance when its id was found in the loop.
        CboFlow.SelectedIndex = 0
        CboFlow.SelectedItem = _SelectedItem
    End Sub

    ''' <summary>
    ''' Hidden from the designer and not serialized. True shows the text box and hides the combo,
    ''' the add button and the group combo, and clears the group combo's items. False restores the
    ''' combo at the origin and checks group visibility again outside design mode.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property [Readonly]() As Boolean
        Get
            Return txtReadonly.Visible
        End Get
        Set(value As Boolean)
            If value = True Then
                txtReadonly.Visible = True
                CboFlow.Visible = False
                btnAddFlow.Visible = False
                CboFlow.Enabled = True
                cboFlowGroup.Visible = False
                cboFlowGroup.Items.Clear()
            Else
                txtReadonly.Visible = False
                CboFlow.Visible = True
                CboFlow.Enabled = True
                CboFlow.Top = 0
                CboFlow.Left = 0
                If Me.DesignMode = False Then
                    ShowFlowGroups()
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Both a click and keyboard focus re-enable events, so only user interaction lets
    ''' SelectedIndexChanged raise SelectedChanged.
    ''' </summary>
    Private Sub CboFlow_Click(sender As System.Object, e As System.EventArgs) Handles CboFlow.Click, CboFlow.Enter
        _DisableEvents = False
    End Sub

    ''' <summary>
    ''' Raises SelectedChanged only when events are enabled and the chosen item differs from the
    ''' stored one by Equals. A cleared selection raises it with Nothing. Exceptions are reported,
    ''' not thrown.
    ''' </summary>
    Private Sub CboFlow_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboFlow.SelectedIndexChanged
        Try
            If CboFlow.Items.Count = 0 Then Exit Sub
            If _DisableEvents Then Exit Sub

            If CboFlow.SelectedItem Is Nothing Then
                _SelectedItem = Nothing
                RaiseEvent SelectedChanged(Nothing)
                Exit Sub
            End If

            If Not _SelectedItem Is Nothing Then
                If _SelectedItem.Equals(CType(CboFlow.SelectedItem, Syveza.Entities.StepflowProfile)) Then
                    Exit Sub
                End If
            End If
            _SelectedItem = CType(CboFlow.SelectedItem, Syveza.Entities.StepflowProfile)
            RaiseEvent SelectedChanged(_SelectedItem)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlCBOSelectFlow.SelectedIndexChanged():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the empty Guid both when nothing is chosen and when the placeholder is chosen.
    ''' </summary>
    Public ReadOnly Property SelectedId() As Guid
        Get
            If _SelectedItem Is Nothing Then Return New Guid
            If _SelectedItem.Id.Equals(DBNull.Value) Then Return New Guid
            If _SelectedItem.Id.Equals(Guid.Empty) Then Return New Guid
            Return _SelectedItem.Id
        End Get
    End Property

    Public ReadOnly Property SelectedItem() As Syveza.Entities.StepFlowProfile
        Get
            Return _SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' Leaves _DisableEvents unchanged, so when events are enabled the combo change raises
    ''' SelectedChanged(Nothing) first.
    ''' </summary>
    Public Sub ClearSelected()
        CboFlow.SelectedItem = Nothing
        _SelectedItem = Nothing
        Me.cboFlowGroup.Items.Clear()
    End Sub

    ''' <summary>
    ''' Works like SetSelectedById but needs no current invoice row and writes nothing to one. The
    ''' selector button uses it when no invoice is current. An empty id only clears the group list
    ''' and returns.
    ''' </summary>
    Sub SetTemplateSelectedById(ByVal FlowProfileId As Guid)

        Me.cboFlowGroup.Items.Clear()
        If FlowProfileId = Guid.Empty Then Exit Sub

        _DisableEvents = True
        txtReadonly.Text = ""

        Dim x As String = FlowProfileId.ToString
        ' The search runs on the freshly loaded instances, which LoadProfiles filters by whatever
        ' text the group combo still holds. A profile outside that group is not found, so the
        ' selection is cleared.
        LoadProfiles()
        For Each Item As Syveza.Entities.StepflowProfile In CboFlow.Items
            Dim value As String = Item.Id.ToString
            Dim idasstring As String = FlowProfileId.ToString
            If Item.Id.Equals(FlowProfileId) Then

                CboFlow.SelectedItem = Item
                txtReadonly.Text = Item.Name

                _SelectedItem = Item

                ' Raised here by hand because _DisableEvents suppresses the combo's own event.
                RaiseEvent SelectedChanged(Item)
                Exit Sub
            End If
        Next
        ' No match: the combo and the stored item are both cleared without an event, and
        ' txtReadonly stays blank.
        CboFlow.SelectedItem = Nothing
        _SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Exits at once when no invoice row is current, before clearing anything. On a match it also
    ''' stores the id in the row's FlowProfileId column.
    ''' </summary>
    Sub SetSelectedById(ByVal FlowProfileId As Guid)
        If SharedSession.Session.Invoices.CurrentRow Is Nothing Then Exit Sub

        Me.cboFlowGroup.Items.Clear()
        If FlowProfileId = Guid.Empty Then Exit Sub

        _DisableEvents = True
        txtReadonly.Text = ""

        Dim x As String = FlowProfileId.ToString
        LoadProfiles()
        For Each Item As Syveza.Entities.StepflowProfile In CboFlow.Items
            Dim value As String = Item.Id.ToString
            Dim idasstring As String = FlowProfileId.ToString
            If Item.Id.Equals(FlowProfileId) Then

                CboFlow.SelectedItem = Item
                SharedSession.Session.Invoices.CurrentRow.Item("FlowProfileId") = Item.Id
                txtReadonly.Text = Item.Name

                _SelectedItem = Item

                RaiseEvent SelectedChanged(Item)
                Exit Sub
            End If
        Next
        CboFlow.SelectedItem = Nothing
        _SelectedItem = Nothing
    End Sub

    Public Property ShowButtons() As Boolean
        Get
            Return btnFlow.Visible
        End Get
        Set(value As Boolean)
            btnFlow.Visible = value
            If value = False Then
            Else
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selects the current profile again by id, which reloads the list and raises SelectedChanged
    ''' again. With nothing chosen it does nothing.
    ''' </summary>
    Public Sub RefreshData()
        If _SelectedItem Is Nothing Then Exit Sub
        SetSelectedById(_SelectedItem.Id)
    End Sub

    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        RefreshData()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        RefreshData()
    End Sub

    ''' <summary>
    ''' Passes the current invoice's Kreditor value to the selector, or empty text when it can't be
    ''' read. The presence of a current row decides between template and invoice selection.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnFlow.Click
        Dim strKreditor As String = String.Empty
        Try
            strKreditor = SharedSession.Session.Invoices.CurrentRow("Kreditor").ToString
        Catch ex As Exception
            strKreditor = String.Empty
        End Try
        Dim ProfileSelector As New frmFlowSelector
        ProfileSelector.Initialize(strKreditor)

        Dim profile As Syveza.Entities.StepflowProfile = Nothing
        If ProfileSelector.ShowDialog(Me) = DialogResult.OK Then
            profile = ProfileSelector.SelectedProfile
        End If

        If Not profile Is Nothing Then
            If SharedSession.Session.Invoices.CurrentRow Is Nothing Then
                SetTemplateSelectedById(profile.Id)
            Else
                SetSelectedById(profile.Id)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Changes made in the edit dialog reach this list only through the onFlowProfilesEdited
    ''' handler hooked in Initialize.
    ''' </summary>
    Private Sub btnAddFlow_Click(sender As System.Object, e As System.EventArgs) Handles btnAddFlow.Click
        Dim frm As New frmEditStepFlowProfiles
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Public Property AllowAddNew() As Boolean
        Get
            Return btnAddFlow.Visible
        End Get
        Set(value As Boolean)
            btnAddFlow.Visible = value
        End Set
    End Property

    Private Sub cboFlowGroup_DropDown(sender As System.Object, e As System.EventArgs) Handles cboFlowGroup.DropDown
        LoadFlowGroups()
    End Sub

    ''' <summary>
    ''' Puts a blank entry first, so choosing it removes the filter, then the distinct non-null
    ''' group names from the database in order. Runs on each drop-down, so the list is fetched anew
    ''' each time it opens.
    ''' </summary>
    Private Sub LoadFlowGroups()
        Me.Cursor = Cursors.WaitCursor
        cboFlowGroup.Items.Clear()
        cboFlowGroup.Items.Add("")

        Dim ds As DataSet = SharedSession.Session.Invoices.ExecuteSQL("select groupname from stepflowprofiles group by groupname having groupname is not null order by groupname")

        Try
            For Each dr As DataRow In ds.Tables(0).Rows
                cboFlowGroup.Items.Add(dr("Groupname").ToString)
            Next
        Catch ex As Exception

        End Try


        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Filters the list again from the cache. LoadProfiles disables events, so a pick raises
    ''' SelectedChanged only after the user clicks or enters the profile combo again.
    ''' </summary>
    Private Sub cboFlowGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFlowGroup.SelectedIndexChanged
        LoadProfiles(Enumerations.CollectionLoadOption.UseCache)

    End Sub

    ''' <summary>
    ''' Keeps the drop-down list 300 pixels wide whatever the control's width.
    ''' </summary>
    Private Sub ctrlCBOSelectFlow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            CboFlow.DropDownWidth = 300
        Catch ex As Exception
        End Try
    End Sub
End Class
