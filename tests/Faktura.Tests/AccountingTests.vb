Imports Faktura
Imports Syveza

''' <summary>
''' The accounting area of the workspace (the main menu's approval flows, the Template field, the Flow tab) against
''' the server stand-in, fresh data for each test.
''' </summary>
Public Class AccountingTests
    Inherits FreshServerTests

    <Fact>
    Public Sub AManualFlowBuiltForTheInvoiceHandsItToItsFirstUser()
        Dim m = Workspace()
        Dim invoice = CType(S.Invoices.CurrentRow("Id"), Guid)
        ' OnDialog must be registered before the menu click below, because that click opens the
        ' dialog modally and the handler fills it in.
        OnDialog(Of Form)(Sub(f)
                              Dim users As Object = f.Controls.Find("lueUsers", True).Single()
                              Dim add As Object = f.Controls.Find("btnAddUser", True).Single()
                              ' Bo is added twice on purpose: the assertion below expects the
                              ' profile to hold Bo then Anna, so the repeated login must not
                              ' become a second step.
                              For Each login In {Server.Bo, Server.Bo, Server.Anna}
                                  users.EditValue = login
                                  add.PerformClick()
                              Next
                              f.AcceptButton.PerformClick()
                          End Sub)
        m.MainMenu.ManuelFlowToolStripMenuItem.PerformClick()

        ' The server must have recorded no errors during the whole dialog round trip.
        Assert.Empty(Srv.Errors)
        Dim profile = S.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload).Single(Function(p) p.Name = "Manuel flow")
        Assert.Equal({Server.Bo, Server.Anna}, S.Flow.GetStepFlowProfileUsers(profile.Id).OrderBy(Function(u) u.FlowIndex).Select(Function(u) u.User.login).ToArray())
        ' Only Bo, the user at the lowest flow index, owns the invoice once the flow starts.
        Assert.Equal({Server.Bo}, S.Flow.GetItemOwners(invoice).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("UserLogin").ToString).ToArray())
        Assert.Equal(FlowStatus.InFlow, CType(S.Invoices.GetItemRow(invoice)("FlowStatus"), FlowStatus))
    End Sub

    ''' <summary>Opens the invoice in the folder All invoices, as the user clicks the folder and the invoice.</summary>
    Private Shared Sub OpenInAllInvoices(m As MasterControl_Invoices, docId As Integer)
        Dim tree = CType(m.MenuTree.Controls.Find("Tree", True).Single(), TreeView)
        tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "All invoices")
        ' Pumping messages lets the folder selection load the list before the grid is searched;
        ' Single fails the test if the folder or invoice is absent.
        Application.DoEvents()
        Dim grid = ListGrid(m)
        grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = docId)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ATemplateChosenInTheTemplateFieldShowsItsLinesInTheAccountingListAtOnce()
        ' The lines of 1001 (2200) as a public custom-list template; an accounting template of creditor 5001 names them.
        Dim kontering = S.ApiClient.GetListProfileByName("Kontering")
        ' The custom-list template copies the lines of document 1001 (the Guid) and is tied to
        ' creditor 5001 and the Kontering list profile.
        Dim lines = S.ApiClient.CustomList_Template_Add(New Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader With {.Name = "Kontorland lines", .IsPublic = True, .Profile = kontering.Id, .VendorNo = "5001"},
                                                        New Guid("88888888-0000-0000-0000-000000001001"))
        ' Start yesterday and end tomorrow make the template valid today, so the Template field
        ' offers it.
        Dim template As New Entities.AccountingTemplate(S) With {.Name = "Kontorland office", .CreditorNumber = "5001", .Active = True,
            .AccountingTemplateId = lines.Id, .StartDate = Today.AddDays(-1), .EndDate = Today.AddDays(1)}
        Call New Global.BFOnline.AccountingTemplate.Library.AccountingTemplatesClass(S, False).Save(template)

        Dim m = Workspace()
        OpenInAllInvoices(m, 1004)
        Dim accounting = m.ctrlMainContents.cInvoicing.Accounting_Main
        Dim view As Object = CType(accounting.Controls.Find("gridControl1", True).Single(), Object).MainView
        ' Before a template is chosen, the accounting list of invoice 1004 holds one line (account
        ' 3100, per the final assertion).
        Assert.Equal(1, view.DataRowCount)
        Dim field = m.FrontFields.Fields.FieldControls.Cast(Of ctrlField).Single(Function(f) f.Field.ColumnName = "TemplateId")
        Dim combo As Object = field.cboTemplate.Controls.Find("CboTemplate", True).Single()
        ' The form is activated and the combo focused so the index change below runs as a user
        ' choice does; the assertions expect index 1 to be the saved template.
        Screen.Activate()
        combo.Focus()
        Application.DoEvents()
        combo.SelectedIndex = 1

        ' The template's line (2200) is appended after the existing 3100 line, without any save or
        ' reload step.
        Assert.Equal(2, view.DataRowCount)
        Assert.Equal({"3100", "2200"}, {view.GetRowCellValue(0, "account"), view.GetRowCellValue(1, "account")})
    End Sub

    <Fact>
    Public Sub TheFlowTabListsTheInvoicesRepliesWithWhoDaysReceivedAndReplied()
        Dim m = Workspace()
        OpenInAllInvoices(m, 1005)
        ' Selecting the Flow tab and pumping messages lets the replies grid fill before it is
        ' read.
        m.FrontFields.TabControl1.SelectedTab = m.FrontFields.tabFlow
        Application.DoEvents()

        Dim dg = m.FrontFields.ctReplies.dg
        Assert.Equal({"Replyname", "Age", "recievedate", "replydate", "reply"},
                     dg.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToArray())
        Dim reply = dg.Rows.Cast(Of DataGridViewRow).Single()
        ' The flow started 20 days ago and bo approved it 18 days ago (the seed).
        Assert.Equal({"bo@nordlys.example", "2", S.Translate.GetText("ACCEPTED")}, {reply.Cells("Replyname").Value, reply.Cells("Age").Value.ToString, reply.Cells("reply").Value})
        ' Received 20 days ago and replied 18 days ago gives 20 − 18 = 2 days, matching the Age
        ' cell above.
        Assert.Equal(2, (CDate(reply.Cells("replydate").Value) - CDate(reply.Cells("recievedate").Value)).Days)
    End Sub

    <Fact>
    Public Sub TheRepliesOfAnInvoiceWithNoFlowIdComeFromItsLastFlow()
        Dim replies As New ctrlFlowReplies
        Using Host(replies)
            ' An empty flow id makes the control take the replies from the invoice's last flow;
            ' the Using block disposes what Host returns after the assertion.
            replies.Initialize(Guid.Empty, New Guid("88888888-0000-0000-0000-000000001005"))
            Assert.Equal("bo@nordlys.example", replies.dg.Rows.Cast(Of DataGridViewRow).Single().Cells("Replyname").Value)
        End Using
    End Sub
End Class
