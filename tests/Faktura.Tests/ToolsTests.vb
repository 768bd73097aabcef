Imports System.IO
Imports Faktura
Imports Syveza

''' <summary>
''' The tools area's items of the workspace's main menu (Administration, Help and the support menus, these
''' opened from behind their gate as their menu items open them) against the server stand-in, fresh data
''' for each test.
''' </summary>
Public Class ToolsTests
    Inherits FreshServerTests

    ''' <summary>The main menu's item of that name.</summary>
    Private Shared Function Item(m As MasterControl_Invoices, name As String) As ToolStripItem
        ' all keeps only the ToolStripMenuItem entries of a collection, so separators and other
        ' item kinds never reach the name filter.
        Dim all = Function(items As ToolStripItemCollection) items.OfType(Of ToolStripMenuItem)()
        ' The search covers the top-level items and their direct drop-down children, one level
        ' deep. Each top-level item is appended after its children, so a top-level name matches as
        ' well.
        Dim found = all(m.MainMenu.MenuStrip1.Items).SelectMany(Function(i) all(i.DropDownItems).Concat({i})).Where(Function(i) i.Name = name)
        ' Single throws when no item or more than one carries the name, so a renamed or duplicated
        ' menu item fails here instead of a wrong item being clicked.
        Return found.Single()
    End Function

    ''' <summary>Runs act, giving each modal window it opens the result; returns the windows' captions.</summary>
    Private Shared Function Answering(result As DialogResult, act As Action) As List(Of String)
        ' Captions are gathered across ticks. A window still open on a later tick is seen again,
        ' and the Distinct at the end folds those repeats into one.
        Dim seen As New List(Of String)
        ' A WinForms Timer ticks on the UI thread even while act is blocked in a modal loop. That
        ' is what lets the handler reach a dialog that act itself is waiting on.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' ToList copies the open forms first, because closing a modal form
                               ' by setting its DialogResult changes Application.OpenForms during
                               ' the loop.
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                   seen.Add(f.Text)
                                   ' Setting DialogResult on a modal form ends its ShowDialog with
                                   ' that result, so the code behind act carries on as if the user
                                   ' had answered.
                                   f.DialogResult = result
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            ' The timer is disposed in Finally, so a failing act does not leave it answering the
            ' dialogs of later tests.
            t.Dispose()
        End Try
        ' Distinct keeps first-seen order. Callers asserting Single or Empty therefore count
        ' different captions: two dialogs with the same caption count as one.
        Return seen.Distinct().ToList()
    End Function

    ''' <summary>
    ''' The tab is matched by its exact caption. Its first control must be a DataGridView bound
    ''' directly to a DataTable; otherwise Single or CType throws.
    ''' </summary>
    Private Shared Function Page(frm As frmInvoicesFakturaer, caption As String) As DataTable
        Dim tab = frm.Tabs.TabPages.Cast(Of TabPage)().Single(Function(p) p.Text = caption)
        Return CType(CType(tab.Controls(0), DataGridView).DataSource, DataTable)
    End Function

    <Fact>
    Public Sub PagestatsShowsTheOpenInvoicesPastAndComingDue()
        ' The due date of DocId 1002 is moved to a fixed day in the past, which places that
        ' invoice on the past-due page.
        S.Invoices.GetListByQuery("UPDATE Items SET Forfalds_dato = '2020-01-31' WHERE DocId = 1002")
        Using frm As New frmInvoicesFakturaer
            frm.Initialize()
            Dim past = Page(frm, "HistoryDue")
            ' Assert.Single requires HistoryDue to hold exactly this one row, so any other
            ' past-due invoice in the data fails the test here.
            Assert.Equal(New Date(2020, 1, 31), Assert.Single(past.Rows.Cast(Of DataRow)())("Due"))
            Assert.Equal(3480.5D, past.Rows(0)("Amount"))
            ' Only the amounts of FutureDue are compared, so the test does not depend on how many
            ' coming invoices there are or in what order.
            Dim coming = Page(frm, "FutureDue").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r("Amount"))).ToList()
            Assert.Contains(12500D, coming)
            ' The moved invoice has to leave FutureDue rather than appear on both pages.
            Assert.DoesNotContain(3480.5D, coming)
        End Using
    End Sub

    <Fact>
    Public Sub HelpStartsTheRemoteSupportToolFromTheLinkAndHandsTheOtherLinksToTheShell()
        Dim m = Workspace()
        ' The tool is expected in the temp folder under this file name. Deleting an earlier copy
        ' first makes the byte comparison below prove that this click wrote the file.
        Dim tool = Path.Combine(Path.GetTempPath(), "SyveZa Remote Support.exe")
        If File.Exists(tool) Then File.Delete(tool)
        ' Answering Yes confirms the one prompt the item shows before it writes and starts the
        ' tool.
        Assert.Single(Answering(DialogResult.Yes, Sub() Item(m, "ToolStripMenuItem_RemoteSupport").PerformClick()))
        Assert.Empty(Srv.Errors)
        Dim stubs = Path.GetDirectoryName(GetType(ToolsTests).Assembly.Location)
        ' Walks up the parent folders of the test binaries until one holds a stubs folder, where
        ' the expected tool build lies.
        While Not Directory.Exists(Path.Combine(stubs, "stubs"))
            stubs = Path.GetDirectoryName(stubs)
        End While
        ' Byte-for-byte equality shows the file written is exactly the stub tool's Debug build.
        Assert.Equal(File.ReadAllBytes(Path.Combine(stubs, "stubs", "SupportTool", "bin", "Debug", "SupportTool.exe")), File.ReadAllBytes(tool))
        ' The tool started is this process's child and waits for its message to be closed.
        Dim started = 0
        ' Twenty seconds bounds the wait. If no child appears, started stays 0 and the assertion
        ' after the loop fails.
        Dim until = Date.Now.AddSeconds(20)
        ' The child may not have started yet on a busy machine: look again until it has.
        Do While started = 0 AndAlso Date.Now < until
            Threading.Thread.Sleep(200)
            ' Each numeric folder under /proc is a running process on Linux. Its cmdline file
            ' holds the command line and its stat file the status fields.
            For Each proc In Directory.GetDirectories("/proc").Where(Function(d) IsNumeric(Path.GetFileName(d)))
                Try
                    ' Index 3 of stat, split on spaces, is the parent process id. So a process
                    ' counts only if it is a child of this test process and its command line names
                    ' the tool.
                    If File.ReadAllText(Path.Combine(proc, "cmdline")).Contains(tool) AndAlso
                       File.ReadAllText(Path.Combine(proc, "stat")).Split(" "c)(3) = Process.GetCurrentProcess().Id.ToString() Then
                        ' Killing the child ends the tool's wait on its message. An IOException
                        ' from a process that exits between listing and reading is skipped.
                        Process.GetProcessById(CInt(Path.GetFileName(proc))).Kill()
                        started += 1
                    End If
                Catch ex As IOException
                End Try
            Next
        Loop
        ' Exactly one matching child shows the click started the tool once.
        Assert.Equal(1, started)

        ' Manuals and Feedback hand the seeded address to the shell, which cannot open an address under
        ' Mono here (a known limit); without an address the shell would refuse the empty file name instead.
        Item(m, "ToolStripMenuItem_Manuals").PerformClick()
        ' The Manuals failure arrives through the session's error event, not as an exception. It
        ' is a single error, prefixed with the click handler's name.
        Assert.StartsWith("MainMenu.ToolStripMenuItem_Manuals_Click: ", Assert.Single(Srv.Errors))
        ' This text would mean the shell received an empty file name, that is, the seeded address
        ' never reached it.
        Assert.DoesNotContain("file name has not been provided", Srv.Errors(0))
        ' Feedback, unlike Manuals, lets the shell's Win32Exception escape the click, so the test
        ' catches it directly.
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() m.MainMenu.FeedbackToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub SupportConfigurationShowsTheUserEditableSettingsAndKeepsAnEditedValue()
        Using frm As New frmEditConfiguration
            ' Initialize(False) lists only the user-editable keys, as the UserEditable check below
            ' confirms. Initialize(True) at the end of the test lists every key.
            frm.Initialize(False)
            frm.Show()
            Dim dg = frm.ctlConfig.dg
            Assert.Equal({"Id", "KeyName", "KeyValue", "UserEditable", "Description", "Category"}, dg.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
            Assert.True(dg.Rows.Cast(Of DataGridViewRow)().All(Function(r) CBool(r.Cells("UserEditable").Value)))
            ' Id is among the grid's columns but hidden from the user.
            Assert.False(dg.Columns("Id").Visible)
            ' Sorted, a search keeps the matching rows, hiding the others.
            dg.Sort(dg.Columns("KeyName"), ComponentModel.ListSortDirection.Descending)
            ' The grid is sorted before the search, so the search is tested on rows whose order
            ' has changed.
            frm.ctlConfig.txtSearchConfiguration.Text = "treeitem"
            ' OnKeyDown is protected, so it is invoked by reflection to deliver Enter to the
            ' search box as a key press would.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.ctlConfig.txtSearchConfiguration, {New KeyEventArgs(Keys.Enter)})
            ' For the text treeitem, only treeitem_rowcount stays visible. The other rows are
            ' hidden, not removed, since the grid's rows are still enumerated here.
            Assert.Equal({"treeitem_rowcount"}, dg.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) r.Cells("KeyName").Value.ToString()))
            ' The value typed into the cell, the edit ended as Enter ends it.
            dg.CurrentCell = dg.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells("KeyName").Value.ToString() = "treeitem_rowcount").Cells("KeyValue")
            ' BeginEdit(True) opens the cell with its text selected. Writing to EditingControl
            ' then replaces the value the way typing would.
            dg.BeginEdit(True)
            dg.EditingControl.Text = "50"
            ' EndEdit returns False when the edit is refused, which would fail the test before the
            ' stored value is read.
            Assert.True(dg.EndEdit())
        End Using
        ' Clearing the configuration cache makes the read below come from storage, so an edit held
        ' only in memory would not pass.
        S.Configuration.ClearCache()
        Assert.Equal("50", S.Configuration.GetKeyValue("treeitem_rowcount"))
        Using all As New frmEditConfiguration
            ' With True the editor lists all keys, DBTYPE among them, which the user-editable view
            ' leaves out.
            all.Initialize(True)
            all.Show()
            Assert.Contains("DBTYPE", all.ctlConfig.dg.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("KeyName").Value.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub SupportScreensListTheStoredRowsAndKeepTheirEdits()
        ' pop3: the mailbox is listed, an edited server is saved and reloaded.
        Using frm As New frmPop3Servers
            frm.Initialize()
            frm.Show()
            ' The seed data holds exactly one POP3 mailbox; Single fails on none or more.
            Dim mailbox = Assert.Single(S.POP3Servers.Items)
            Assert.Equal("pop3.nordlys.example", mailbox.Server)
            ' The server is changed on the session's item, which Save then writes. Reload reads it
            ' back, so the second Single sees the stored value.
            mailbox.Server = "mail.nordlys.example"
            frm.ctPop3.btnSave.PerformClick()
            frm.ctPop3.btnReload.PerformClick()
            Assert.Equal("mail.nordlys.example", Assert.Single(S.POP3Servers.Items).Server)
        End Using
        ' Edit Column Profiles: a profile added is stored, one deleted (the last row) is gone.
        Using frm As New frmEditcolumnsProfiles
            frm.Initialize()
            frm.Show()
            ' Add appends a row named NEW ITEM as the last row of the grid.
            frm.ct.btnAdd.PerformClick()
            Assert.False(frm.ct.dg.Columns("Id").Visible)
            ' Making the new last row current is what Delete acts on.
            frm.ct.dg.CurrentCell = frm.ct.dg.Rows(frm.ct.dg.RowCount - 1).Cells("ProfileName")
            Assert.Equal("NEW ITEM", frm.ct.dg.CurrentCell.Value)
            ' Delete asks once for confirmation. Answering Yes lets it remove the profile.
            Assert.Single(Answering(DialogResult.Yes, Sub() frm.ct.btnDElete.PerformClick()))
            ' Clearing the cache makes the check read the stored profiles, so a deletion kept only
            ' on screen fails.
            S.EditColumnsProfiles.ClearCache()
            Assert.DoesNotContain(S.EditColumnsProfiles.Items, Function(p) p.ProfileName = "NEW ITEM")
        End Using
        ' Db Explorer: the database's tables with their columns, and the procedures.
        Using frm As New frmDbExplorer
            frm.Initialize()
            ' The root's first child lists the tables, each with nodes named "column (type)". Its
            ' third child lists the procedures.
            Dim root = frm.ct.Tree.Nodes(0)
            Dim items = root.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Items")
            Assert.Contains("Forfalds_dato (datetime)", items.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Assert.Contains("p_pop3Server_Get", root.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SupportMenuSendsAMessageAndListsTheSpLists()
        Dim m = Workspace()
        ' The send runs without a dialog to answer. It must leave exactly one header-and-body row,
        ' addressed to the current user.
        m.MainMenu.SendMessageToolStripMenuItem.PerformClick()
        ' The query joins each message body with its headers, giving one row per recipient.
        Dim sent = S.Invoices.GetListByQuery("SELECT b.Subject, h.RecipientId FROM MessageBodies b JOIN MessageHeaders h ON h.MessageId = b.Id").Tables(0)
        Assert.Equal(S.Users.CurrentUser.Id, CType(Assert.Single(sent.Rows.Cast(Of DataRow)())("RecipientId"), Guid))
        m.MainMenu.SpListToolStripMenuItem.PerformClick()
        ' Sp list opens a grid form that is not modal. Using closes it, so it does not stay open
        ' into later tests.
        Using grid = Application.OpenForms.OfType(Of frmDbExplorerShowGrid)().Single()
            Assert.Equal("Cost centres", grid.ct.dg.Rows(0).Cells("name").Value)
        End Using
    End Sub

    <Fact>
    Public Sub GlobalUserAddKeepsANewUserAndRefusesATakenLoginOrTwoPasswords()
        ' add fills the five boxes in layout order: login, name, e-mail, password and its
        ' repetition. It then clicks OK and returns the captions of the dialogs that OK raised.
        Dim add = Function(login As String, email As String, pwd2 As String) As List(Of String)
                      Using frm As New Syveza.BFOnline.Controls.frmGlobalUserAdd
                          frm.Show()
                          Dim ctrl = frm.Controls.Find("CtrlGlobalUserAdd1", True).Cast(Of Syveza.BFOnline.Controls.ctrlGlobalUserAdd)().Single()
                          Dim boxes = ctrl.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of TextBox)().ToArray()
                          boxes(0).Text = login
                          boxes(1).Text = "Kasper Lund"
                          boxes(2).Text = email
                          boxes(3).Text = "Secret-24"
                          boxes(4).Text = pwd2
                          ' OK is found by its translated caption, so the match holds in whatever
                          ' language the session uses.
                          Dim ok = ctrl.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = S.Translate.GetText("OK"))
                          Return Answering(DialogResult.OK, Sub() ok.PerformClick())
                      End Using
                  End Function
        ' The repetition Secret-25 differs from Secret-24. One dialog refuses the form, and no
        ' user is stored.
        Assert.Single(add("kasper", "kasper@nordlys.example", "Secret-25"))
        Assert.False(S.GlobalUsers.Exists("kasper"))
        ' With matching passwords no dialog appears, and the login now exists.
        Assert.Empty(add("kasper", "kasper@nordlys.example", "Secret-24"))
        Assert.True(S.GlobalUsers.Exists("kasper"))
        ' The same login with another e-mail raises one dialog for the taken login, and the new
        ' e-mail is not stored either.
        Assert.Single(add("kasper", "lund@nordlys.example", "Secret-24"))
        Assert.False(S.GlobalUsers.EmailExists("lund@nordlys.example"))
    End Sub

    ''' <summary>Tools ▸ Split invoice lists the split invoices under their parent invoice's header.</summary>
    <Fact>
    Public Sub ToolsSplitInvoiceListsTheSplitInvoicesUnderTheirParentsHeader()
        Dim m = Workspace()
        Dim groups As String() = Nothing
        ' The handler is registered before the click. It reads the list's groups while the window
        ' is shown, then closes the window.
        OnDialog(Of Syveza.BFOnline.Controls.frmShowSplitInvoices)(Sub(f)
                                                                       Dim list = CType(f.Controls.Find("SplitInvoicesList", True).Single(), ListView)
                                                                       ' Each group becomes its header, a colon, and its
                                                                       ' items' texts joined by comma and space, so the
                                                                       ' whole text can be compared at once.
                                                                       groups = list.Groups.Cast(Of ListViewGroup)().Select(Function(g) g.Header & ": " & String.Join(", ", g.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))).ToArray()
                                                                       f.Close()
                                                                   End Sub)
        Item(m, "SplitInvoices").PerformClick()
        ' The date is read back from the parent invoice and formatted MM/dd/yyyy as the header
        ' prints it, so the test does not depend on the seeded date.
        Dim invoiceDate = CDate(S.Invoices.GetItemRow(New Guid("88888888-0000-0000-0000-000000001000"))("InvoiceDate")).ToString("MM/dd/yyyy")
        ' There is exactly one group: the parent's header fields, with DocIds 1001 and 1004 under
        ' it.
        Assert.Equal({"5001 - Kontorland A/S - " & invoiceDate & " - F-2024-117: 1001, 1004"}, groups)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Reset item empties the invoice's data and takes away its flow, owners and accounting lines.</summary>
    <Fact>
    Public Sub ResetItemEmptiesTheInvoicesDataAndTakesAwayItsFlowOwnersAndAccounting()
        Dim invoice As New Guid("88888888-0000-0000-0000-000000001001")
        Using frm As New frmResetItem
            frm.Show()
            ' The invoice is chosen by its DocId. The checks below read the Guid above, which has
            ' to be this DocId's item.
            frm.txtDocId.Text = "1001"
            ' One confirmation, captioned Reset Item, is answered Yes before the reset runs.
            Assert.Equal({"Reset Item"}, Answering(DialogResult.Yes, Sub() frm.btnOk.PerformClick()))
        End Using
        Dim row = S.Invoices.GetItemRow(invoice)
        ' The item is now out of flow, and every listed header and flow column holds DBNull.
        Assert.Equal(FlowStatus.NotInFlow, CType(row("FlowStatus"), FlowStatus))
        Assert.All({"Kreditor", "KreditorNo", "InvoiceNo", "InvoiceDate", "Belob", "FlowId", "CurrentFlowId"}, Sub(c) Assert.IsType(Of DBNull)(row(c)))
        ' Guid.Empty means no flow is left for the item.
        Assert.Equal(Guid.Empty, S.Flow.GetLastFlowByItemId(invoice))
        Assert.Empty(S.Flow.GetItemOwners(invoice).Tables(0).Rows)
        ' A total of 0 means the invoice has no accounting lines left.
        Assert.Equal(0, S.Accounting.GetTotalAmount(invoice))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Files ▸ Date delimiter takes no date after today, its latest: on leaving, the date that stood stands again, and Save stores it.</summary>
    <Fact>
    Public Sub TheDateDelimiterRefusesADateAfterTodayAndSaveStoresTheDateThatStood()
        Dim m = Workspace()
        Dim stood As Object = Nothing
        OnDialog(Of frmSetFromInvoiceDate)(Sub(f)
                                                ' Ticking the box puts the date in use. Its value at
                                                ' this point is what must survive the edit.
                                                f.useInvoiceLoadDate.Checked = True
                                                stood = f.invoiceLoadDate.Value
                                                f.invoiceLoadDate.Focus()
                                                ' Tomorrow, in MM/dd/yyyy, is after today and so
                                                ' beyond the latest date the field takes.
                                                f.invoiceLoadDate.Text = Today.AddDays(1).ToString("MM/dd/yyyy")
                                                ' Moving focus to the button leaves the date field,
                                                ' which is when the date that stood is put back.
                                                ' Save then stores that date.
                                                f.Button1.Focus()
                                                f.Button1.PerformClick()
                                            End Sub)
        Item(m, "ChnageLoadDateToolStripMenuItem").PerformClick()
        ' The stored delimiter must equal the date from before the edit, not tomorrow.
        Assert.Equal(CDate(stood), CDate(S.Users.getSearchSetting(S.Users.CurrentUser.Id, "INVOICES_DATE_DELIMITER")))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>The CSV export quotes a text holding the separator or a quote, so its line reads back as the invoice's fields.</summary>
    <Fact>
    Public Sub TheCsvExportQuotesATextHoldingTheSeparatorOrAQuoteSoItsLineReadsBackAsTheSameFields()
        ' Every column is typed Object, so each value keeps its own type, such as Guid or Decimal,
        ' for the export to format.
        Dim t As New DataTable
        For Each c In {"id", "DocId", "KreditorNo", "Kreditor", "InvoiceNo", "Belob", "CurrencyCode"}
            t.Columns.Add(c, GetType(Object))
        Next
        ' The creditor text holds both the separator ";" and quotes. That is the case where the
        ' field must be quoted and its quotes doubled.
        t.Rows.Add(New Guid("88888888-0000-0000-0000-000000001001"), 1001, "5001", "Hansen; ""Best"" Sons", "F-17", 12.5D, "DKK")
        Dim data As New DataSet
        data.Tables.Add(t)
        Dim csv = Path.GetTempFileName()
        Using c As New ctrlCSVExport
            c.Initialize("", data)
            ' SaveCsv is private, so reflection calls it with the temp path and it writes without
            ' a save dialog.
            GetType(ctrlCSVExport).GetMethod("SaveCsv", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {csv})
        End Using
        ' The parser splits on ";" and honours quoted fields, so getting the text back whole shows
        ' the quoting reads back.
        Using p As New FileIO.TextFieldParser(csv) With {.Delimiters = {";"}, .HasFieldsEnclosedInQuotes = True}
            ' id is not exported, 12.5 comes out as 12,5 with a decimal comma, and an empty last
            ' field shows the line ends with a separator.
            Assert.Equal({"1001", "5001", "Hansen; ""Best"" Sons", "F-17", "12,5", "DKK", ""}, p.ReadFields())
        End Using
        File.Delete(csv)
        Assert.Empty(Srv.Errors)
    End Sub
End Class
