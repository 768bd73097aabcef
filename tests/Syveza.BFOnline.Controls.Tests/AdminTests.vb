Imports Syveza.BFOnline.Controls
Imports Syveza.Entities
Imports SyveZa.BatchFlow4.Controls.AdminLog

''' <summary>
''' The Administration menu: users, groups, folder security, translations, reports
''' and jobs, against the server stand-in (fresh data for each test), signed in as Anna, the
''' administrator.
''' </summary>
Partial Public Class ListJobTests

    ''' <summary>
    ''' Id of a seeded user. The tests read and edit this user, add it to a new group and look it up
    ''' in group windows, so it must exist in each test's fresh server data.
    ''' </summary>
    Private ReadOnly BoId As New Guid("33333333-0000-0000-0000-000000000002")
    ''' <summary>
    ''' Id of a seeded group. The permission, folder-rule and group-window tests use it, and the
    ''' Server.Bo user belongs to it.
    ''' </summary>
    Private ReadOnly ApproversId As New Guid("44444444-0000-0000-0000-000000000002")

    ''' <summary>
    ''' Depth-first search over the Controls collections in their stored order. A child is tested
    ''' before its own children, so the first match at any depth wins; for example, a ListView
    ''' inside a panel on the form is found. Returns Nothing when no control of type T exists, so
    ''' callers that chain a member onto the result fail with a null reference.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then Return DirectCast(c, T)
            Dim inner = Find(Of T)(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub UsersListTheirFlowsAndAnEditedUserIsKept()
        Using frm As New frmUsers With {.ShowInTaskbar = False}
            frm.Show()
            ' Lets the form's load and show handlers run, so the list is filled before it is read.
            Application.DoEvents()
            ' SubItems(1) holds the login. Single fails if no row, or more than one row, carries
            ' that login.
            Dim bo = Find(Of ListView)(frm).Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = Server.Bo)
            ' Column 4 joins the user's entries with a comma and a space, in the order the control
            ' builds them.
            Assert.Equal("Director, Payment Flow - November First, Standard", bo.SubItems(4).Text)
        End Using

        Dim user = s.Users.GetById(BoId)
        user.Phone = "+4520000099"
        user.MaxApprove = 250000
        user.Save()
        s.Users.Add(New User(s) With {.login = "carl@nordlys.example"})
        ' Dropping the cache makes the next GetById and LoginExists calls go to the server, so the
        ' asserts check stored values rather than the objects edited above.
        s.Users.ClearCache()
        Assert.Equal("+4520000099", s.Users.GetById(BoId).Phone)
        Assert.Equal(250000, s.Users.GetById(BoId).MaxApprove)
        Assert.True(s.Users.LoginExists("carl@nordlys.example"))
        ' Server.Errors gathers failures raised on the server side; an empty list means none of
        ' the calls above failed.
        Assert.Empty(Server.Errors)

        ' The contract archive has no approval limit column: each user's groups still show under Groups.
        s = Server.SignIn(Server.Anna, Server.AnnaPassword, "20001")
        Using frm As New frmUsers With {.ShowInTaskbar = False}
            frm.Show()
            Dim lw = Find(Of ListView)(frm)
            ' The column is found by its translated header text, not by a fixed index, because
            ' this archive's column set differs from the first one.
            Dim groups = lw.Columns.Cast(Of ColumnHeader).Single(Function(c) c.Text = s.Translate.GetText("GROUPS")).Index
            Assert.Equal("Administrators", lw.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = Server.Anna).SubItems(groups).Text)
        End Using
    End Sub

    <Fact>
    Public Sub GroupsListAndAnAddedGroupKeepsItsMembers()
        Using frm As New frmEditUserGroups With {.ShowInTaskbar = False}
            ' Initialize runs before Show; the comment on the Id column below depends on this
            ' order.
            frm.Initialize()
            frm.Show()
            Application.DoEvents()
            Assert.Contains("Approvers", Find(Of DataGridView)(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Name").Value.ToString))
            ' Bound before the window is shown, the grid keeps the columns Initialize laid out.
            Assert.False(Find(Of DataGridView)(frm).Columns("Id").Visible)
        End Using

        ' A name of only spaces creates no group; Add returns Nothing instead.
        Assert.Null(s.AccessControl.Usergroups.Add("   "))
        ' Add returns the new group, so the member is added to it without a second lookup.
        s.AccessControl.Usergroups.Add("Bookkeepers").AddMember(BoId)
        ' Clearing every cache makes GetGroup read the group back from the server, so IsMember
        ' proves the membership was stored.
        s.Invoices.ClearAllCache()
        Dim group = s.AccessControl.Usergroups.GetGroup("Bookkeepers")
        Assert.True(group.IsMember(BoId))
        ' The admin log control, filtered to group actions, must hold a row whose
        ' ContextIdentifier is the new group's Id. This shows that creating the group was logged.
        Dim log As New SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog
        log.InitializeData(AdminLogActionType.Group, False)
        Assert.Contains(CType(Find(Of DataGridView)(log).DataSource, DataTable).Rows.Cast(Of DataRow), Function(r) r("ContextIdentifier").ToString = group.Id.ToString)
    End Sub

    <Fact>
    Public Sub FolderRightsShowPerGroupAndADeniedFolderIsClosedToTheGroupsMembers()
        Dim allInvoices As New Guid("55555555-0000-0000-0000-000000000002")
        ' Of the permission rows for this object and group, exactly one has Read set; Single fails
        ' otherwise. Its FeatureId is reused further down.
        Dim view = s.ApiClient.Permissions_GetByObjectAndGroup(allInvoices, ApproversId).Single(Function(p) p.Read)
        Assert.True(view.Execute)

        ' ParentId Guid.Empty places the new folder at the root of its tree.
        Dim folder As New TreeItem(s) With {.Id = Guid.NewGuid, .Name = "Board", .TreeName = "BOARDDOCUMENTS", .ParentId = Guid.Empty, .ImageKey = "folder"}
        s.TreeItems.Add(folder)
        ' Returns the security rule for this folder and group pair. Setting DenyAccess and saving
        ' stores the deny.
        Dim rule = s.TreeItemSecurities.GetItemByFolderGroup(folder, s.AccessControl.Usergroups.GetGroup(ApproversId))
        rule.DenyAccess = True
        rule.Save()
        ' The current session can still open the folder after the deny. The group member's session
        ' below cannot.
        Assert.True(s.TreeItemSecurities.CanUserAccessFolder(folder))

        s = Server.SignIn(Server.Bo, Server.BoPassword)
        Assert.False(s.TreeItemSecurities.CanUserAccessFolder(folder))

        ' The folder tree's Permissions: VIEW taken from the approvers on All invoices hides that folder from Bo.
        s = Server.SignIn(Server.Anna, Server.AnnaPassword)
        ' Sets the feature named by the VIEW row's FeatureId on the object for the group. The
        ' member's menu built after the next sign-in reflects it.
        s.AccessControl.SetFeatureObjectPermission(allInvoices, ApproversId, New Feature(s) With {.Id = view.FeatureId})
        s = Server.SignIn(Server.Bo, Server.BoPassword)
        ' Keeps the labels of the menu items whose VIEW profile allows Execute.
        Dim shown = s.TreeMenuItems.AsCollection(False).Where(Function(i) CType(i.Permissions("VIEW"), AccessProfile).Execute).Select(Function(i) i.Label)
        Assert.Contains("Inbox", shown)
        Assert.DoesNotContain("All invoices", shown)
    End Sub

    ''' <summary>Folder ▸ Permissions on Approved, as the folder tree opens it.</summary>
    Private Function FolderRights() As frmObjectPermissions
        ' Each call opens a new window on the same folder, so a second window shows what the first
        ' one saved.
        Dim frm As New frmObjectPermissions With {.ShowInTaskbar = False}
        frm.Initialize(New Guid("55555555-0000-0000-0000-000000000003"))
        frm.Show()
        Return frm
    End Function

    ''' <summary>Picks the group alone, as a click does (the list takes the focus first); returns the VIEW row.</summary>
    Private Shared Function PickGroup(frm As frmObjectPermissions, group As String) As ctrlAccessFeature
        ' The list takes focus before its selection changes, so its handlers act as on a click.
        frm.ctAccess.lwGroups.Focus()
        ' Clearing first keeps exactly one group selected when the next line selects the wanted
        ' one.
        frm.ctAccess.lwGroups.SelectedItems.Clear()
        frm.ctAccess.lwGroups.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = group).Selected = True
        ' Looks up the VIEW row in the features panel as it stands after the pick, so the caller
        ' gets the row belonging to the group just picked.
        Return frm.ctAccess.ctAccess.PanelFeatures.Controls.OfType(Of ctrlAccessFeature).Single(Function(r) r.lblFeature.Text = "VIEW")
    End Function

    <Fact>
    Public Sub FolderRightsTickedForOneGroupAreKeptWhenAnotherGroupIsPicked()
        Using frm = FolderRights()
            Dim view = PickGroup(frm, "All folders")
            ' Focusing the box before changing Checked makes the change count as the user's edit.
            view.chkRead.Focus()
            view.chkRead.Checked = True
            ' Switching to another group before saving checks that the tick made for the first
            ' group is not lost on the switch.
            PickGroup(frm, "Approvers")
            frm.btnSave.PerformClick()
        End Using
        ' A new window reads the rights back from the server.
        Using frm = FolderRights()
            Assert.True(PickGroup(frm, "All folders").chkRead.Checked)
            Assert.False(PickGroup(frm, "Approvers").chkRead.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub AChangedTextShowsAtTheNextLoginAndATakenLanguageKeyIsRefused()
        Using frm As New frmTranslateAllLanguages With {.ShowInTaskbar = False}
            frm.Initialize()
            frm.Show()
            ' Each tab's grid keeps its id column hidden once shown.
            For Each page As TabPage In Find(Of TabControl)(frm).TabPages
                ' Column 0 of each tab's grid is the hidden id column.
                Assert.False(Find(Of DataGridView)(page).Columns(0).Visible)
            Next
        End Using
        ' Syncing the keys first means the ADMINISTRATION key has a UK row, which Single needs to
        ' find.
        s.Translate.SyncronizeLanguageKeys()
        Dim row = s.Translate.GetAllTranslations().Tables(0).Rows.Cast(Of DataRow).Single(Function(r) r("keyname").ToString = "ADMINISTRATION" AndAlso r("languagekey").ToString = "UK")
        s.Translate.SaveAppTranslation(CType(row("id"), Guid), "Admin centre")
        ' A new Guid serves as the id of a column translation that does not exist yet.
        s.Translate.SaveColumnTranslation(Guid.NewGuid, "INVOICES", "KREDITOR", "UK", "Supplier")
        ' "uk" is refused because "UK" already exists, so language keys are compared without
        ' regard to case.
        Assert.False(s.Translate.AddLanguage("uk", "English again"))
        Assert.True(s.Translate.AddLanguage("SE", "Svenska"))

        ' A new sign-in loads the texts afresh, so the saved translations must come from the
        ' server.
        s = Server.SignIn(Server.Anna, Server.AnnaPassword)
        Assert.Equal("Admin centre", s.Translate.GetText("ADMINISTRATION"))
        ' The table and column names differ in case from the stored "INVOICES"/"KREDITOR", yet the
        ' stored text is returned instead of the third argument.
        Assert.Equal("Supplier", s.Translate.GetColumnText("Invoices", "Kreditor", "Creditor"))
        Assert.Contains(s.Translate.GetAllLanguages().Tables(0).Rows.Cast(Of DataRow), Function(r) r("languagekey").ToString = "SE")
    End Sub

    ''' <summary>Translate ▸ Fields: a translation added and saved, then edited and saved again, is stored with the edit.</summary>
    <Fact>
    Public Sub AFieldTranslationAddedThenEditedIsStoredWithTheEdit()
        ' Used without a host form; Initialize binds dg to a DataTable.
        Dim c As New ctrlTranslateColumns
        c.Initialize()
        Dim row = CType(c.dg.DataSource, DataTable).Rows.Add()
        row("tablename") = "INVOICES"
        row("columnname") = "KREDITOR"
        row("languagekey") = "UK"
        row("text") = "Supplier"
        ' The first Save stores the new row. The second Save, after the edit, must update that
        ' same row, so exactly one stored entry with the edited text is expected.
        c.Save()
        row("text") = "Vendor"
        c.Save()
        Dim stored = s.Translate.GetAllColumnTranslations().Tables(0).Rows.Cast(Of DataRow).Where(Function(r) r("columnname").ToString = "KREDITOR" AndAlso r("languagekey").ToString = "UK")
        Assert.Equal({"Vendor"}, stored.Select(Function(r) r("text").ToString))
    End Sub

    ''' <summary>A star typed in the flow selector's search box is looked for as it stands.</summary>
    <Fact>
    Public Sub TheFlowSelectorsSearchTakesAStarAsItStands()
        Using f As New Form With {.ShowInTaskbar = False}
            Dim c As New ctrlFlowSelector_DG With {.Dock = DockStyle.Fill}
            f.Controls.Add(c)
            f.Show()
            ' Initialize runs after the form is shown, and LoadList fills the grid from the
            ' step-flow profiles.
            c.Initialize()
            c.LoadList(s.Flow.GetStepFlowProfiles())
            Dim names = Function() c.dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()
            ' Setting Text starts the search. Because the star is matched literally, no flow name
            ' contains this text.
            c.txtSearch.Text = "St*d"
            Assert.Empty(names())
            ' Clearing the search brings back the full list, including "Standard".
            c.btnClearSearch.PerformClick()
            Assert.Contains("Standard", names())
        End Using
    End Sub

    <Fact>
    Public Sub ReportsAndJobsAreKept()
        s.Reports.Save(New Report With {.Id = Guid.NewGuid, .KeyName = "MONTHLY_TOTALS", .Description = "Invoices per creditor"})
        ' RunEvery 6 with RunStep Hour is the schedule the reload below must bring back.
        Dim job As New Job(s) With {.Id = Guid.NewGuid, .Name = "Nightly export", .Active = True, .Rundate = Date.Today, .RunEvery = 6, .RunStep = SchedulInterval.Hour}
        s.Jobs.Add(job)
        Dim email As New Tasks.EmailReport(s) With {.Id = Guid.NewGuid, .Name = "Mail the totals", .Active = True}
        email.Save()
        ' TaskList.JobId must be set before Save so the new item belongs to this job. The reloaded
        ' job below needs the same step before Items is read.
        job.TaskList.JobId = job.Id
        job.TaskList.Save(New TaskListItem(s) With {.Id = Guid.NewGuid, .TaskId = email.Id, .TaskType = TaskType.EmailReport})

        s.Invoices.ClearAllCache()
        s.Reports.ClearCache()
        s.Jobs.ClearCache()
        ' The lower-case key finds the report saved under upper case.
        Assert.Equal("Invoices per creditor", s.Reports.Item("monthly_totals").Description)
        Dim kept = s.Jobs.Items().Single(Function(j) j.Id = job.Id)
        Assert.Equal(6, kept.RunEvery)
        kept.TaskList.JobId = kept.Id
        Assert.Equal("Mail the totals", kept.TaskList.Items().Single().Displayname)
        ' Removing the job and clearing the cache leaves it out of a fresh Items read.
        s.Jobs.Remove(kept)
        s.Jobs.ClearCache()
        Assert.DoesNotContain(s.Jobs.Items(), Function(j) j.Id = job.Id)
    End Sub

    ''' <summary>A report listed before the reports were read again is still deleted (the Reports list's Delete).</summary>
    <Fact>
    Public Sub AReportListedBeforeTheCacheWasClearedIsDeleted()
        ' The report object fetched here comes from before the cache was dropped; Delete must
        ' still remove the stored report.
        Dim listed = s.Reports.Item("INBOX_REMINDER")
        s.Reports.ClearCache()
        s.Reports.Delete(listed)
        s.Reports.ClearCache()
        Assert.Null(s.Reports.Item("INBOX_REMINDER"))
    End Sub

    ''' <summary>A report whose command lacks its closing quote and bracket renders and keeps the command as typed.</summary>
    <Fact>
    Public Sub AReportWithAnUnclosedCommandStillRenders()
        ' Rendering runs on a worker task with a 20-second wait, so a render that never returns
        ' fails the test instead of hanging it. The expected result is the input unchanged.
        Dim render = Threading.Tasks.Task.Run(Function() s.Reports.Render(New Report With {.ReportData = "<p>@@translate(""SAVE</p>"}, ""))
        Assert.True(render.Wait(TimeSpan.FromSeconds(20)))
        Assert.Equal("<p>@@translate(""SAVE</p>", render.Result)
    End Sub

    ''' <summary>A bad time typed over a job's run date gives way on leaving to the date and time that stood, and Ok stores them unchanged.</summary>
    <Fact>
    Public Sub ARunDateWithABadTimeGivesWayToTheStoredOneAndOkKeepsIt()
        Dim job = s.Jobs.Items().Single(Function(j) j.Name = "Weekly inbox reminder")
        Dim stored = job.Rundate
        Using frm As New frmJobEdit With {.ShowInTaskbar = False}
            frm.Initialize(job)
            frm.Show()
            frm.Activate()
            frm.ctJob.RunDate.Focus()
            ' The text is emptied and then built one character at a time, as typing would build
            ' it.
            frm.ctJob.RunDate.Text = ""
            ' The hour 25 in this text is out of range, so the time cannot be parsed.
            For Each key In "12/19/2026 25:00"
                frm.ctJob.RunDate.Text &= key
            Next
            ' Moving focus to the name box leaves the date field and triggers its handling on
            ' leave.
            frm.ctJob.txtName.Focus()
            Application.DoEvents()
            frm.ctJob.btnOK.PerformClick()
        End Using
        s.Jobs.ClearCache()
        ' After Ok and a fresh read, the run date equals the value stored before the edit.
        Assert.Equal(stored, s.Jobs.Items().Single(Function(j) j.Id = job.Id).Rundate)
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub TheSeededEmailReportJobMailsEachRowOfItsSql()
        ' Run scheduler (ctrlJobs.btnSched): the weekly inbox reminder mails each user with invoices in the inbox.
        s.Jobs.ExecuteScheduler(True)
        ' Each sent mail is written as a file under the mail folder in Server.DataFolder. Two
        ' files mean one mail per user with inbox invoices.
        Dim mails = IO.Directory.GetFiles(IO.Path.Combine(Server.DataFolder, "mail")).Select(Function(f) IO.File.ReadAllText(f)).ToList()
        Assert.Equal(2, mails.Count)
        Dim anna = mails.Single(Function(m) m.Contains("To: anna@nordlys.example"))
        Assert.Contains("Subject: Your inbox in Nordlys A/S - Invoices: 3 invoice(s) to approve", anna)
        Assert.Contains("<p>Dear Anna Berg,</p>", anna)
        Assert.Contains(mails, Function(m) m.Contains("To: bo@nordlys.example") AndAlso m.Contains("Dear Bo Holm"))
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>The group's window as Security ▸ Groups opens it.</summary>
    Private Function GroupWindow(groupId As Guid) As frmUserGroup
        Dim frm As New frmUserGroup With {.ShowInTaskbar = False}
        ' The window is given the group object read from the session's group list.
        frm.initialize(s.AccessControl.Usergroups.GetGroup(groupId))
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>A toolbar's search box is laid out at its designer width (Mono's own width is 0); the text typed in it and Enter.</summary>
    Private Shared Sub Search(box As ToolStripTextBox, width As Integer, text As String)
        ' Asserting the width also checks the toolbar layout: under Mono the box would otherwise
        ' have width 0.
        Assert.Equal(width, box.Width)
        box.Text = text
        ' Setting Text raises no key events, so the protected OnKeyDown is invoked by reflection
        ' on the inner TextBox with Enter, which starts the search.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box.TextBox, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub TheUsersSearchBoxListsTheUsersWhoseNameOrLoginHoldsTheText()
        Using frm As New frmUsers With {.ShowInTaskbar = False}
            frm.Show()
            Application.DoEvents()
            ' SubItems(1) is the login, read afresh on each call.
            Dim names = Function() Find(Of ListView)(frm).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList()
            Dim everyone = names()
            Search(Find(Of ctrlUsers)(frm).txtSearchBox, 150, "dahl")
            Assert.Equal({"cecilie@nordlys.example"}, names())
            Search(Find(Of ctrlUsers)(frm).txtSearchBox, 150, "zzq")
            Assert.Empty(names())
            ' An empty search must bring back exactly the list taken before any search.
            Search(Find(Of ctrlUsers)(frm).txtSearchBox, 150, "")
            Assert.Equal(everyone, names())
        End Using
    End Sub

    <Fact>
    Public Sub TheGroupsSearchBoxListsTheGroupsWhoseNameHoldsTheText()
        Using frm As New frmEditUserGroups With {.ShowInTaskbar = False}
            frm.Initialize()
            frm.Show()
            Application.DoEvents()
            Dim groups = Function() Find(Of DataGridView)(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Name").Value.ToString).ToList()
            ' The upper-case "PROV" matches "Approvers", so this search ignores case.
            Search(Find(Of ctrlUsergroups)(frm).txtSearchBox, 138, "PROV")
            Assert.Equal({"Approvers"}, groups())
            Search(Find(Of ctrlUsergroups)(frm).txtSearchBox, 138, "zzq")
            Assert.Empty(groups())
        End Using
    End Sub

    <Fact>
    Public Sub TheAccountingTabsSearchKeepsTheRowsHoldingTheTextAndClearShowsAll()
        Using frm = GroupWindow(ApproversId)
            ' Selecting the tab and pumping messages lets the accounting items load.
            frm.TabControl1.SelectedTab = frm.TabAccounting
            Application.DoEvents()
            Dim items = Find(Of ctrlAccountingSelectiveItems)(frm)
            Dim accounts = Function() items.lw.Rows.Select(Function(r) r.Cells(1).Value.ToString).ToList()
            Dim all = accounts()
            ' "AND" matches two rows here, in the order the grid lists them.
            Search(items.SearchTextBox, 200, "AND")
            Assert.Equal({"2750", "2800"}, accounts())
            ' The search button is a second way to search, besides Enter.
            items.SearchTextBox.Text = "furn"
            items.SearchButton.PerformClick()
            Assert.Equal({"3100"}, accounts())
            Search(items.SearchTextBox, 200, "zzq")
            Assert.Empty(accounts())
            ' Clear brings back the full list read before the first search.
            items.ClearButton.PerformClick()
            Assert.Equal(all, accounts())
        End Using
    End Sub

    ''' <summary>A tick on a group's Accounting tab goes to the row clicked, which the sort then moves up among the ticked rows; the grid shows what is stored.</summary>
    <Fact>
    Public Sub ATickOnTheAccountingTabTicksTheRowClickedAloneAndIsStored()
        Using frm = GroupWindow(ApproversId)
            frm.TabControl1.SelectedTab = frm.TabAccounting
            Application.DoEvents()
            Dim items = Find(Of ctrlAccountingSelectiveItems)(frm)
            Dim grid As DataGridView = items.lw
            ' EditedFormattedValue also counts a tick that has not been committed to the cell yet.
            Dim ticked = Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) CBool(r.Cells(0).EditedFormattedValue)).Select(Function(r) r.Cells(1).Value.ToString).ToList()
            ' Reads the items stored for the group from the one accounting dimension, bypassing
            ' the grid.
            Dim stored = Function() S.AccountingSelective.GetDimensions().Single().GetItemsByGroup(ApproversId).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("item").ToString).ToList()
            ' Sends a left-button down (&H201, wParam 1) and then up (&H202) straight to the
            ' grid's WndProc at the centre of the tick cell. lParam packs y into the high word and
            ' x into the low word; a cell at X 0, width 20, Y 40, height 22 gives (51 << 16) Or
            ' 10.
            Dim tick = Sub(account As String)
                           Dim cell = grid.GetCellDisplayRectangle(0, grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(1).Value.ToString = account).Index, False)
                           Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           For Each m In {(&H201, 1), (&H202, 0)}
                               wndProc.Invoke(grid, {Windows.Forms.Message.Create(grid.Handle, m.Item1, New IntPtr(m.Item2), New IntPtr((cell.Y + cell.Height \ 2) << 16 Or (cell.X + cell.Width \ 2)))})
                           Next
                           Application.DoEvents()
                       End Sub
            tick("3100")
            Assert.Equal({"3100"}, ticked())
            Assert.Equal({"3100"}, stored())
            ' With the grid filtered to "bank", the tick must land on the row clicked in the
            ' filtered view.
            Search(items.SearchTextBox, 200, "bank")
            tick("7220")
            Assert.Equal({"7220"}, ticked())
            items.ClearButton.PerformClick()
            ' After Clear, both ticks show, with 3100 first among the ticked rows.
            Assert.Equal({"3100", "7220"}, ticked())
            ' Clicking 3100 again unticks it, and the store then keeps 7220 alone.
            tick("3100")
            Assert.Equal({"7220"}, ticked())
            Assert.Equal({"7220"}, stored())
        End Using
    End Sub

    <Fact>
    Public Sub AGroupsSecurityTabListsTheApplicationRightsAndATickedOneIsKept()
        Using frm = GroupWindow(ApproversId)
            Dim rows = frm.ctFeatures.PanelFeatures.Controls.OfType(Of ctrlAccessFeature).ToList()
            Assert.Contains("CREDITORS", rows.Select(Function(r) r.lblFeature.Text))
            Dim scan = rows.Single(Function(r) r.lblFeature.Text = "SCAN")
            Assert.False(scan.chkExecute.Checked)
            ' Both Read and Execute are ticked, and Ok saves them for the group.
            scan.chkRead.Checked = True
            scan.chkExecute.Checked = True
            frm.btnOk.PerformClick()
        End Using
        ' Bo, one of the approvers, may scan at his next login.
        s = Server.SignIn(Server.Bo, Server.BoPassword)
        ' A new sign-in as a group member must carry Execute on SCAN.
        Assert.True(CType(s.AccessControl.Permissions.GetPermission("SCAN"), AccessProfile).Execute)
    End Sub

    <Fact>
    Public Sub SelectAllOnAGroupsAccountingTabIsKeptForThatGroup()
        Using frm = GroupWindow(ApproversId)
            ' Select-all is clicked and the window closes without a further click.
            Find(Of ctrlAccountingSelectiveItems)(frm).btnAllSelected.PerformClick()
        End Using
        s.Invoices.ClearAllCache()
        ' A second group is checked alongside, to show the select-all stays with the group it was
        ' set on.
        For Each group In {ApproversId, New Guid("cd565d75-4f98-4004-80bb-5e5d1848bd9f")}
            Using frm = GroupWindow(group)
                Dim items = Find(Of ctrlAccountingSelectiveItems)(frm)
                ' Only the group that had select-all shows it checked, and its list is disabled
                ' while it is on.
                Assert.Equal(group = ApproversId, items.btnAllSelected.Checked)
                Assert.Equal(group <> ApproversId, items.lw.Enabled)
            End Using
        Next
    End Sub
End Class
