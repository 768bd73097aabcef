Imports Syveza.BFOnline.Controls

''' <summary>
''' The accounting rules approval rests on, the approval-flow profiles editor (Administration ▸ Stepflow
''' editor, CtrlEditStepFlow) and the flow combo against the server stand-in, with fresh data for each test.
''' </summary>
Public Class AccountingTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test starts its own Server with
    ''' fresh seed data.
    ''' </summary>
    Private ReadOnly Server As New Server
    Private ReadOnly Screen As New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(800, 500)}
    ''' <summary>
    ''' The editor fills the form. The constructor adds it, shows the form and only then initializes
    ''' it.
    ''' </summary>
    Private ReadOnly Editor As New CtrlEditStepFlow With {.Dock = DockStyle.Fill}

    Public Sub New()
        ' The session is signed in before the editor is initialized, so its Initialize reads
        ' through a signed-in session.
        Server.SignIn(Server.Anna, Server.AnnaPassword)
        Screen.Controls.Add(Editor)
        Screen.Show()
        Editor.Initialize()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed before the server logs out and stops.
        Screen.Dispose()
        Server.Dispose()
    End Sub

    ''' <summary>Runs act on the profile dialog once it is shown.</summary>
    Private Shared Sub OnProfileDialog(act As Action(Of ctrlStepFlowProfileAdd))
        ' The timer polls every 50 ms on the UI thread, which keeps running while the dialog's
        ' modal loop blocks the click that opened it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of frmAddStepFlowProfile).FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   ' The timer is disposed before act runs, so act runs once even
                                   ' if it takes longer than a tick or opens dialogs of its own.
                                   timer.Dispose()
                                   act(f.ctProfile)
                               End Sub
        timer.Start()
    End Sub

    Private Shared Sub Pick(list As ListView, name As String)
        ' Clearing first leaves only the named item selected, so Add receives one user.
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name).Selected = True
    End Sub

    Private Shared Function Steps(name As String) As String()
        ' ForceReload reads the profiles afresh, so stored state is checked rather than a cached
        ' list.
        Dim profile = SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload).Single(Function(p) p.Name = name)
        ' The users are ordered by FlowIndex, so the array gives the approval order by login.
        Return SharedSession.Session.Flow.GetStepFlowProfileUsers(profile.Id).OrderBy(Function(u) u.FlowIndex).Select(Function(u) u.User.login).ToArray
    End Function

    <Fact>
    Public Sub AProfileAddedWithTwoStepsIsStoredRefusedWithoutANameAndDeleted()
        OnProfileDialog(Sub(c)
                            c.btnOk.PerformClick()
                            ' OK without a name leaves the dialog open and marks the name box
                            ' MistyRose.
                            Assert.Equal(Drawing.Color.MistyRose, c.txtName.BackColor)
                            c.txtName.Text = "Purchasing"
                            ' Users are picked on the second tab. DoEvents lets the tab's controls
                            ' update before Pick searches them.
                            c.MyTab.SelectedIndex = 1
                            Application.DoEvents()
                            ' The first user added becomes the first step and the second user the
                            ' next, as the Steps check below confirms.
                            Pick(c.lwAllUsers, "Bo Holm")
                            c.btnAdd.PerformClick()
                            Pick(c.lwAllUsers, "Anna Berg")
                            c.btnAdd.PerformClick()
                            c.btnOk.PerformClick()
                        End Sub)
        Editor.btnAdd.PerformClick()

        Assert.Empty(Server.Errors)
        ' Server.Bo comes first, then Server.Anna, matching the order in which they were added.
        Assert.Equal({Server.Bo, Server.Anna}, Steps("Purchasing"))
        Assert.Contains("Purchasing", Editor.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' The users list names each user's flows.
        Dim flows = SharedSession.Session.Flow.GetFlowprofilesWithUsers().Tables(0)
        ' DataTable.Select with a filter returns the matching rows. Exactly one row pairs that
        ' user with the new profile.
        Assert.Single(flows.Select("UserLogin='" & Server.Bo & "' AND Name='Purchasing'"))

        ' Delete acts on the selected profile and first asks for a Yes.
        Pick(Editor.lw, "Purchasing")
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The first modal form is taken as the confirmation box and
                               ' answered Yes. The timer is disposed so it answers only once.
                               Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                               If box Is Nothing Then Return
                               t.Dispose()
                               box.DialogResult = DialogResult.Yes
                           End Sub
        t.Start()
        Editor.btnDelete.PerformClick()
        Assert.DoesNotContain("Purchasing", Editor.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' The deletion is checked both in the list on screen and in the reloaded stored profiles.
        Assert.DoesNotContain(SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload), Function(p) p.Name = "Purchasing")
    End Sub

    <Fact>
    Public Sub ACreditorAddedToAProfileOnItsCreditorsTabIsStoredWithIt()
        Dim service As New Global.BFOnline.Creditor.Creditors(SharedSession.Session)
        ' The creditors are loaded into the session before the control is built.
        SharedSession.Session.Creditors.Items()
        Dim director = SharedSession.Session.Flow.GetStepFlowProfiles().Single(Function(p) p.Name = "Director")
        Dim c As New ctrlStepFlowProfileAdd With {.Dock = DockStyle.Fill}
        Screen.Controls.Add(c)
        c.BringToFront()
        ' The control is hosted directly on the test form, not in its dialog, and is initialized
        ' with an existing profile.
        c.Initialize(director)
        ' Index 2 is the creditors tab.
        c.MyTab.SelectedIndex = 2
        Application.DoEvents()
        Pick(c.lstCreditors, "Elvaerket ApS")
        c.Button1.PerformClick()
        ' Read back through the API, creditor 5002 now carries the profile's id.
        Assert.Equal(director.Id, SharedSession.Session.ApiClient.GetCreditorByNumber("5002").FlowProfileId)
    End Sub

    <Fact>
    Public Sub AProfileChosenFromTheTreeGoesIntoTheComboAndTheInvoice()
        Dim session = SharedSession.Session
        ' The combo writes its choice into the session's current invoice row, so that row is set
        ' first.
        session.Invoices.CurrentRow = session.Invoices.GetItemRow(New Guid("88888888-0000-0000-0000-000000001002"))
        Dim combo As New ctrlCBOSelectFlow
        Screen.Controls.Add(combo)
        combo.Initialize()
        Dim director = session.Flow.GetStepFlowProfiles().Single(Function(p) p.Name = "Director")
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of frmStepflowprofilesTree).FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   ' Ok on the root names no profile: the tree stays open.
                                   f.ctTree.tree.SelectedNode = f.ctTree.tree.Nodes(0)
                                   f.btnOk.PerformClick()
                                   If Not f.Visible Then Return
                                   f.ctTree.tree.SelectedNode = f.ctTree.tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Director")
                                   f.btnOk.PerformClick()
                               End Sub
        timer.Start()
        ' OnDropDown is protected, so raising it by reflection opens the profile tree as the
        ' user's drop-down would.
        GetType(ComboBox).GetMethod("OnDropDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo.CboFlow, {EventArgs.Empty})
        ' About a second of message pumping, 40 × 25 ms, lets the timer find the tree and finish
        ' before the checks.
        For i = 1 To 40
            Application.DoEvents()
            Threading.Thread.Sleep(25)
        Next

        ' The list must not be left dropped down once the tree has answered.
        Assert.False(combo.CboFlow.DroppedDown)
        Assert.Equal(director.Id, combo.SelectedId)
        ' The chosen profile is held by the combo and written to the invoice row's FlowProfileId.
        Assert.Equal(director.Id, session.Invoices.CurrentRow("FlowProfileId"))
    End Sub

    <Fact>
    Public Sub AChosenProfileStaysChosenWhenTheListIsReloaded()
        Dim combo As New ctrlCBOSelectFlow
        Screen.Controls.Add(combo)
        combo.LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
        ' The user clicks the list and picks Standard.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo.CboFlow, {EventArgs.Empty})
        ' After the click, setting SelectedItem stands for the user's pick of Standard.
        combo.CboFlow.SelectedItem = combo.CboFlow.Items.Cast(Of Syveza.Entities.StepflowProfile).Single(Function(p) p.Name = "Standard")

        ' A profile edit reloads the profiles as new instances.
        combo.LoadProfiles(Enumerations.CollectionLoadOption.ForceReload)
        ' After a reload the items are new instances, so the choice is matched by name.
        ' Assert.Same then shows that SelectedItem is the list's new instance.
        Assert.Equal("Standard", TryCast(combo.CboFlow.SelectedItem, Syveza.Entities.StepflowProfile)?.Name)
        Assert.Same(combo.CboFlow.SelectedItem, combo.SelectedItem)
    End Sub

    <Fact>
    Public Sub AProfilePickedWithTheKeyboardAfterTabbingIntoTheListIsTaken()
        Dim combo As New ctrlCBOSelectFlow
        Screen.Controls.Add(combo)
        combo.Initialize()
        Dim taken As Syveza.Entities.StepflowProfile = Nothing
        AddHandler combo.SelectedChanged, Sub(p) taken = p
        ' The user tabs into the list and picks Standard with the arrow keys.
        GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo.CboFlow, {EventArgs.Empty})
        ' Changing SelectedIndex after Enter stands for arrow-key navigation. SelectedChanged must
        ' fire for it and hand over Standard.
        combo.CboFlow.SelectedIndex = combo.CboFlow.Items.Cast(Of Syveza.Entities.StepflowProfile).ToList.FindIndex(Function(p) p.Name = "Standard")
        Assert.Equal("Standard", taken?.Name)
    End Sub

    <Fact>
    Public Sub AnInvoiceIsApprovedOnlyOnceItsLinesAddUpAndAGroupKeepsTheAccountsChosenForIt()
        Dim session = SharedSession.Session
        Dim invoice As New Guid("88888888-0000-0000-0000-000000001002")
        ' owners reads the invoice's current owners' logins afresh on each call.
        Dim owners = Function() session.Flow.GetItemOwners(invoice).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("UserLogin").ToString).ToArray
        ' The lines go into the list profile named Kontering, whose id is looked up by name.
        Dim kontering = session.ApiClient.GetListProfileByName("Kontering").Id
        ' addLine stores one line on the invoice for account 2750 with the given amount.
        Dim addLine = Sub(amount As Decimal) session.ApiClient.AddCustomListLine(New BFOnline.Library.DTO.CustomList.CustomListRowData(Guid.NewGuid, invoice,
            New List(Of BFOnline.Library.DTO.FieldData) From {New BFOnline.Library.DTO.FieldData With {.Name = "account", .Value = "2750"},
                                                              New BFOnline.Library.DTO.FieldData With {.Name = "amount", .Value = amount}}), kontering, "UK")

        addLine(2000D)
        ' With only 2000 on the lines, approving leaves the invoice with Server.Anna.
        session.Flow.ApproveDocument(invoice)
        Assert.Equal({Server.Anna}, owners())
        addLine(1480.5D)
        ' With the lines now totalling 2000 + 1480.5 = 3480.5, approval moves the invoice on to
        ' Server.Bo.
        session.Flow.ApproveDocument(invoice)
        Assert.Equal({Server.Bo}, owners())

        ' Selective accounting: the Approvers group (Bo's) may use the accounts ticked for it.
        Dim account = session.AccountingSelective.GetDimensions().Single()
        Dim approvers As New Guid("44444444-0000-0000-0000-000000000002")
        account.SetCheck(approvers, "2750", True)
        account.SetCheck(approvers, "3100", True)
        ' Ticking 2750 and 3100 and then unticking 2750 leaves only 3100 for the group.
        account.SetCheck(approvers, "2750", False)
        Assert.Equal({"3100"}, account.GetItemsByGroup(approvers).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("item").ToString).ToArray)
        ' RemoveAll takes away every account ticked for the group, leaving no rows.
        account.RemoveAll(approvers)
        Assert.Empty(account.GetItemsByGroup(approvers).Tables(0).Rows)
    End Sub
End Class
