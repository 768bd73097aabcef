Imports Faktura
Imports Syveza

''' <summary>
''' The invoice's fields and documents in the workspace against the server stand-in, fresh data for
''' each test: creditor picked, duplicates, attachments, validation and the e-invoice notice.
''' </summary>
Public Class DocumentsTests
    Inherits FreshServerTests

    Private M As MasterControl_Invoices

    Private Shared Function Id(docId As Integer) As Guid
        Return New Guid("88888888-0000-0000-0000-00000000" & docId)
    End Function

    ''' <summary>The company's workspace on a form, opened on the inbox with the invoice selected.</summary>
    Private Sub Open(docId As Integer)
        M = Workspace()
        Pick(docId)
        Srv.Errors.Clear()
    End Sub

    ''' <summary>Makes the invoice the list's active row, as a click does, and waits for the field panel to show it.</summary>
    Private Sub Pick(docId As Integer)
        Dim grid = ListGrid(M)
        grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = docId)
        Application.DoEvents()
        ' The fields, history and files of the invoice are shown by the field panel's one-second timer.
        Do While M.FrontFields.DelayedData.Enabled
            Application.DoEvents()
        Loop
    End Sub

    Private Function Fields() As Dictionary(Of String, ctrlField)
        Return M.FrontFields.Fields.FieldControls.Cast(Of ctrlField).ToDictionary(Function(c) c.Field.ColumnName)
    End Function

    ''' <summary>Types the text into the field and leaves it, as the user does; leaving saves the row.</summary>
    Private Sub Type(column As String, text As String)
        Screen.Activate()
        Dim f = Fields()
        f(column).oTxt.Focus()
        f(column).oTxt.Text = text
        f.Values.First(Function(c) c.Field.ColumnName <> column AndAlso c.oTxt.Visible).oTxt.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs act, which opens the duplicates window, and closes it; the invoices it listed, each as text gives it.</summary>
    Private Shared Function DublicatesListed(act As Action, text As Func(Of ListViewItem, String)) As String()
        Dim listed As String() = Nothing
        OnDialog(Of frmInvoiceDubletter)(Sub(d)
                                             listed = d.ctDub.lw.Items.Cast(Of ListViewItem).Select(text).ToArray()
                                             d.Close()
                                         End Sub)
        act()
        Return listed
    End Function

    ''' <summary>An invoice made a duplicate of another shows the duplicate panel, whose link lists both.</summary>
    <Fact>
    Public Sub AnInvoiceWithAnotherInvoicesCreditorAndNumberShowsTheDuplicatePanel()
        Open(1003)
        Assert.False(M.FrontFields.panelDublicates.Visible)
        Type("KreditorNo", "5002")
        Type("InvoiceNo", "77812")
        Assert.True(M.FrontFields.panelDublicates.Visible)
        Assert.Equal("1 Dublicates found", M.FrontFields.lblDublicates.Text)
        Dim showLink = Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(M.FrontFields.btnShowDublicates, {New LinkLabelLinkClickedEventArgs(M.FrontFields.btnShowDublicates.Links(0))})
        Assert.Equal({"1003 Not in flow", "1002 In flow"}, DublicatesListed(showLink, Function(i) i.Text & " " & i.SubItems(2).Text))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Tools ▸ Duplicates lists every invoice that has a duplicate, in one group per creditor and number.</summary>
    <Fact>
    Public Sub ToolsDuplicatesListsTheInvoicesThatShareCreditorAndNumber()
        Open(1001)
        Type("InvoiceNo", "F-2024-131")
        Assert.Equal({"Kontorland A/S (5001) - F-2024-131: 1001", "Kontorland A/S (5001) - F-2024-131: 1004"},
                     DublicatesListed(Sub() M.MainMenu.DubletterToolStripMenuItem.PerformClick(), Function(i) i.Group.Header & ": " & i.Text))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>A text that is no date typed in Invoice date and left keeps the date that stood, unlogged, even after the box was emptied first; a month and day get the current year (AutoFillDate); an emptied box clears it.</summary>
    <Fact>
    Public Sub TextThatIsNoDateInInvoiceDateKeepsTheStoredDateAMonthAndDayGetTheYearAndAnEmptiedBoxClearsIt()
        Open(1002)
        Dim stored = S.Invoices.GetItemRow(Id(1002))("InvoiceDate")
        For Each visit In {({"abc"}, stored), ({"", "abc"}, stored), ({Today.ToString("MM/dd")}, CObj(Today)), ({""}, CObj(DBNull.Value))}
            Screen.Activate()
            Fields()("InvoiceDate").cDato.Focus()
            For Each typed In visit.Item1
                Fields()("InvoiceDate").cDato.Text = typed
            Next
            Fields()("InvoiceNo").oTxt.Focus()
            Application.DoEvents()
            Assert.Equal(visit.Item2, S.Invoices.GetItemRow(Id(1002))("InvoiceDate"))
        Next
        Assert.Equal(2, S.Flow.GetHistory(Id(1002)).Tables(0).Rows.Cast(Of DataRow).Count(Function(r) r("Besked").ToString.StartsWith("Invoice date")))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>A creditor picked for the invoice fills its name, number, currency and due date.</summary>
    <Fact>
    Public Sub ACreditorPickedFillsTheInvoicesCreditorCurrencyAndDueDate()
        Open(1002)
        Dim creditor = S.ApiClient.GetCreditorByNumber("5004")
        Fields()("Kreditor").SetCreditor(creditor)
        Dim row = S.Invoices.CurrentRow
        Assert.Equal({"Hanse Papier GmbH", "5004", "EUR"}, {row("Kreditor"), row("KreditorNo"), row("CurrencyCode")})
        Assert.Equal(Today.AddDays(45), row("Forfalds_dato"))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>The invoice's own flow field lies inside the field panel; a flow chosen with its "..." button is saved with the invoice.
    ''' The selector's search box, laid out at its designer width, filters the flows as one types.</summary>
    <Fact>
    Public Sub AFlowFoundWithTheSelectorsSearchAndChosenInTheInvoicesFlowFieldIsSavedWithTheInvoice()
        Open(1003)
        Dim flow = Fields()("FlowProfileId").cboFlow
        Assert.True(flow.Visible)
        Assert.InRange(flow.Right, 1, flow.Parent.ClientSize.Width)
        Dim standard = S.Flow.GetStepFlowProfiles().Single(Function(p) p.Name = "Standard")
        Dim seen As New List(Of String)
        OnDialog(Of Syveza.BFOnline.Controls.frmFlowSelector)(Sub(f)
                                                                  Dim all = f.Controls.Find("FlowAll", True).Single()
                                                                  Dim dg = CType(all.Controls.Find("dg", True).Single(), DataGridView)
                                                                  Dim strip = CType(all.Controls.Find("ToolStrip1", True).Single(), ToolStrip)
                                                                  Dim search = CType(strip.Items("txtSearch"), ToolStripTextBox)
                                                                  Dim names = Function() String.Join(", ", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                                                                  seen.Add(search.Width.ToString)
                                                                  For Each typed In {"stan", "zzq"}
                                                                      search.Text = typed
                                                                      seen.Add(names())
                                                                  Next
                                                                  strip.Items("btnClearSearch").PerformClick()
                                                                  seen.Add(names())
                                                                  dg.CurrentCell = dg.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(1).Value) = "Standard").Cells(1)
                                                                  CType(f.Controls.Find("btnOk", True).Single(), Button).PerformClick()
                                                              End Sub)
        CType(flow.Controls.Find("btnFlow", True).Single(), Button).PerformClick()
        Pick(1002)
        Assert.Equal(standard.Id, S.Invoices.GetItemRow(Id(1003))("FlowProfileId"))
        Assert.Equal({"250", "Standard", "", "Director, Standard"}, seen)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Files of an invoice's Files tab renamed and deleted are stored so, listed so and written in its history.</summary>
    <Fact>
    Public Sub FilesRenamedAndDeletedInTheFilesTabAreStoredListedAndInTheHistory()
        For Each name In {"offer.pdf", "delivery.png", "receipt.pdf"}
            Dim file = IO.Path.Combine(Srv.DataFolder, name)
            IO.File.WriteAllText(file, name)
            S.Invoices.ImportNewFiles({file}, False, Id(1003))
        Next
        Open(1003)
        M.FrontFields.TabControl1.SelectedTab = M.FrontFields.TabFiles
        Dim tab = M.FrontFields.ctFiles
        Dim item = Function(name As String) tab.lw.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name)
        item("offer.pdf").Selected = True
        GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tab.lw, {New LabelEditEventArgs(0, "offer 2024.pdf")})
        tab.lw.SelectedItems.Clear()
        item("delivery.png").Selected = True
        item("receipt.pdf").Selected = True
        OnDialog(Of Form)(Sub(box) box.DialogResult = DialogResult.OK)
        tab.btnDelete.PerformClick()
        Assert.Equal({"offer 2024.pdf"}, tab.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal({"offer 2024.pdf"}, S.Documents.GetDocumentsInFolder(Id(1003), True).Select(Function(d) d.OrgFilename))
        Dim history = S.Flow.GetHistory(Id(1003)).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Besked").ToString).ToList()
        Assert.Subset(New HashSet(Of String)(history), New HashSet(Of String) From {"offer.pdf → offer 2024.pdf", "delivery.png Deleted", "receipt.pdf Deleted"})
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>A page rotated in the document pane shows rotated again when the user comes back to the invoice.</summary>
    <Fact>
    Public Sub ARotatedPageShowsRotatedOnComingBackToTheInvoice()
        Open(1003)
        Dim pane = M.ctrlMainContents.cInvoicing.cDoc
        CType(pane.Controls.Find("ToolBar", True).Single(), ToolStrip).Items("btnRotate").PerformClick()
        Pick(1002)
        Pick(1003)
        Dim viewer = pane.Controls.Find("dv", True).OfType(Of SyveZa.Batchflow4.Controls.DocumentViewer.ctrlDocumentViewer).Single()
        Assert.Equal(SyveZa.Batchflow4.Controls.DocumentViewer.Rotations.Rotate90, viewer.ViewRotation)
        Assert.Empty(Srv.Errors)
    End Sub
End Class
