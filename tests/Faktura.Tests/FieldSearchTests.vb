Imports System.Reflection
Imports Faktura
Imports Syveza

''' <summary>
''' Against the server stand-in with fresh data for each test: the document type picked in
''' the invoice's fields, the search window of the main menu (F3), and the approval path under the fields.
''' </summary>
Partial Public Class DocumentsTests

    ''' <summary>Clicks the folder of that caption in the workspace's tree, which loads its list.</summary>
    Private Sub Folder(caption As String)
        Dim tree = CType(M.MenuTree.Controls.Find("Tree", True).Single(), TreeView)
        tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode).Concat({n})).Single(Function(n) n.Text = caption)
        Application.DoEvents()
    End Sub

    Private Function ListedInvoices() As Integer()
        Return ListGrid(M).Rows.Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray()
    End Function

    ''' <summary>The drop-down list of the invoice's Document type field.</summary>
    Private Function DocumentTypeList() As ComboBox
        Return Fields()("DocumentType").cboDocType.Controls.Find("lookUpList", True).Single().Controls.OfType(Of ComboBox).Single()
    End Function

    ''' <summary>A document type picked from the field's list is stored on leaving it and stands after the folder is loaded again.</summary>
    <Fact>
    Public Sub ADocumentTypePickedInTheFieldsStandsAfterTheFolderIsLoadedAgain()
        M = Workspace()
        Folder("Inbox")
        Pick(1003)
        Dim types = DocumentTypeList()
        Assert.Equal({"INVOICE", "EXPENSE", "MILEAGE", "CREDITNOTE", "SALESORDER"}, types.Items.Cast(Of String))
        Screen.Activate()
        types.Focus()
        types.SelectedIndex = types.Items.IndexOf("CREDITNOTE")
        Fields()("InvoiceNo").oTxt.Focus()
        Application.DoEvents()
        Assert.Equal(5, S.Invoices.GetItemRow(Id(1003))("DocumentType"))

        Folder("All invoices")
        Folder("Inbox")
        Pick(1003)
        Assert.Equal("CREDITNOTE", DocumentTypeList().Text)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Opens Search from the main menu, has fill set its boxes, and starts the search; the invoices listed then.</summary>
    Private Function Found(fill As Action(Of Collection)) As Integer()
        OnDialog(Of frmSearchWindow)(Sub(w)
                                         fill(w.searchFields.FieldControls)
                                         w.btnSearch.PerformClick()
                                     End Sub)
        M.MainMenu.btnSearch.PerformClick()
        Return ListedInvoices()
    End Function

    ''' <summary>Gives the box a range in its range window, as the user types it there.</summary>
    Private Shared Sub Range(box As ctrlSearchField, set1 As Action(Of ctrlSearchField), set2 As Action(Of ctrlSearchField))
        OnDialog(Of frmIntervalSearch)(Sub(d)
                                           set1(d.IntervalControl.fldFrom)
                                           set2(d.IntervalControl.fldTo)
                                           Assert.InRange(d.Height, 1, Windows.Forms.Screen.FromControl(d).WorkingArea.Height)
                                           d.btnOk.PerformClick()
                                       End Sub)
        box.btnInterval.PerformClick()
    End Sub

    ''' <summary>
    ''' Search (F3) in All invoices finds the invoices of a creditor's name, of an amount range and of an
    ''' invoice date range, and none for a name no invoice has; the list's own filter has moved to Ctrl+F3.
    ''' </summary>
    <Fact>
    Public Sub TheSearchWindowFindsTheInvoicesOfATextAnAmountRangeAndADateRange()
        M = Workspace()
        Folder("All invoices")
        Assert.True(M.MainMenu.btnSearch.Available)
        Assert.Equal(Keys.F3, M.MainMenu.btnSearch.ShortcutKeys)
        Dim filter = CType(M.ctrlMainContents.cInvoicing.cList.GetType().GetProperty("FilterF3ToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M.ctrlMainContents.cInvoicing.cList), ToolStripMenuItem)
        Assert.Equal(Keys.Control Or Keys.F3, filter.ShortcutKeys)

        Assert.Equal({1004, 1001}, Found(Sub(f) CType(f("Kreditor"), ctrlSearchField).txtCreditor.Text = "kontor*"))
        Assert.Equal({1052, 1005, 1002, 999}, Found(Sub(f) Range(f("Belob"), Sub(b) b.txtMoney.Text = "1000", Sub(b) b.txtMoney.Text = "5000")))
        Assert.Empty(Found(Sub(f) CType(f("Kreditor"), ctrlSearchField).txtCreditor.Text = "Nobody*"))
        ' The window writes a date as 'M/D/YYYY 00:00:00', which the database reads as a date.
        Assert.Equal({1002, 1001}, Found(Sub(f) Range(f("InvoiceDate"), Sub(b) b.cDato.Value = Today.AddDays(-8), Sub(b) b.cDato.Value = Today.AddDays(-7))))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>The approval path under the fields names who approved an invoice in a flow, and nobody for one not in a flow.</summary>
    <Fact>
    Public Sub TheApprovalPathNamesTheApproversOfAnInvoiceInAFlowAndNobodyForOneNotInAFlow()
        M = Workspace()
        Folder("All invoices")
        Pick(1004)
        Dim path = M.FrontFields.Fields.lblAcceptPath
        Assert.True(path.Visible)
        Assert.Equal("ANNA@NORDLYS.EXAMPLE", path.Text)
        Pick(1003)
        Assert.Equal("", path.Text)
        Assert.Empty(Srv.Errors)
    End Sub
End Class
