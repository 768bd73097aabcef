Imports System.Reflection
Imports Syveza.BFOnline.Controls

''' <summary>
''' The invoice list's search, forward and flow start against the server stand-in (fresh data for
''' each test); the list sits beside the folder tree, which opens the folder as the workspace does.
''' </summary>
Partial Public Class ListJobTests

    Private Function Listed() As Integer()
        Return List.docList.Grid.Rows.Where(Function(r) Not r.Hidden).Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray()
    End Function

    ''' <summary>Types the text into the quick search box and presses Enter.</summary>
    Private Sub QuickSearch(text As String)
        Dim box = CType(List.Controls.Find("TextBox_QuickSearch", True).Single(), TextBox)
        box.Text = text
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>A creditor name or an invoice number typed in the quick search narrows the list; an empty search shows it all.</summary>
    <Fact>
    Public Sub QuickSearchNarrowsTheListToTheCreditorOrNumberTyped()
        Open("INBOX")
        QuickSearch("kontor")
        Assert.Equal({1001}, Listed())
        QuickSearch("77812")
        Assert.Equal({1002}, Listed())
        QuickSearch("'%")
        Assert.Equal({1003, 1002, 1001}, Listed())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Forward hands the invoice to the user picked, who takes the current user's place; OK with no user picked keeps the dialog open.</summary>
    <Fact>
    Public Sub ForwardHandsTheInvoiceToTheUserPicked()
        Open("INBOX")
        Pick(1002)
        Dim keptOpen As Boolean
        Answer(Of SyveZa.BatchFlow4.Controls.Flow.FrmFlowToUser)(Sub(f)
                                                                     Dim ok = CType(f.AcceptButton, Button)
                                                                     ok.PerformClick()
                                                                     Application.DoEvents()
                                                                     keptOpen = f.Visible
                                                                     CallByName(f.Controls.Find("lueUsers", True).Single(), "EditValue", CallType.Set, Server.Bo)
                                                                     CallByName(f.Controls.Find("rgFlowType", True).Single(), "SelectedIndex", CallType.Set, 0)
                                                                     ok.PerformClick()
                                                                 End Sub)
        List.btnFlowToUser.PerformClick()
        Assert.True(keptOpen)
        Assert.Equal({Server.Bo}, Owners(1002))
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Startflow on an invoice with no flow starts its creditor's flow, whose first approver gets it.</summary>
    <Fact>
    Public Sub StartflowStartsTheCreditorsFlowOnAnInvoiceWithNone()
        Open("INBOX")
        Pick(1003)
        List.btnStartFlow.PerformClick()
        Assert.True(SharedSession.Session.Flow.DocumentIsInFlow(Id(1003)))
        Assert.Equal({Server.Bo}, Owners(1003))
        Assert.Equal(New Guid("66666666-0000-0000-0000-000000000002"), SharedSession.Session.Flow.GetStepFlowProfileByItemId(Id(1003)).Id)
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Startflow on an invoice already in a flow keeps the change's note, ends that flow and starts one of the profile chosen on the invoice.</summary>
    <Fact>
    Public Sub StartflowOnAnInvoiceInAFlowEndsItAndStartsTheProfileChosen()
        Open("INBOX")
        Pick(1001)
        Dim director As New Guid("66666666-0000-0000-0000-000000000002")
        S.Invoices.CurrentRow("FlowProfileId") = director
        S.Invoices.SaveRowNow()
        Answer(Of frmDeleteNote)(Sub(f)
                                     f.txtNote.Text = "Over budget"
                                     f.btnOK.PerformClick()
                                 End Sub)
        List.btnStartFlow.PerformClick()
        Assert.Contains("Over budget", Notes(1001))
        Assert.Equal("Director", SharedSession.Session.Flow.GetActiveFlowsAsDataset().Tables(0).Select("DocId = 1001").Single()("Flow"))
        Assert.Equal({Server.Bo}, Owners(1001))
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Clicks the row with Ctrl held, as the user does; Ctrl is set in the keyboard state of Mono's X11 driver, which Control.ModifierKeys reads.</summary>
    Private Sub CtrlClick(docId As Integer)
        Dim grid = List.docList.Grid
        Dim keys = CType(GetType(Control).Assembly.GetType("System.Windows.Forms.X11Keyboard").GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(
            GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)), Byte())
        Dim cell = grid.GetCellDisplayRectangle(1, Row(docId).Index, False)
        keys(Windows.Forms.Keys.ControlKey) = &H80
        Try
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0)})
        Finally
            keys(Windows.Forms.Keys.ControlKey) = 0
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>Ctrl+click adds a row to the selection (a second Ctrl+click takes it out again), and the list's actions act on every row selected.</summary>
    <Fact>
    Public Sub CtrlClickAddsARowToTheSelectionThatTheActionsActOn()
        Open("INBOX")
        Pick(1002)
        CtrlClick(1001)
        CtrlClick(1003)
        CtrlClick(1002)
        Assert.Equal({1003, 1001}, List.docList.GetSelectedRows().Select(Function(g) CInt(SharedSession.Session.Invoices.GetItemRow(g)("DocId"))).OrderByDescending(Function(n) n).ToArray())
        List.btnArchive.PerformClick()
        Assert.Equal({1002}, Listed())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>The field order editor lists the folder's fields in their order; F5 moves the chosen one up (not past the top) and Save stores the new order.</summary>
    <Fact>
    Public Sub TheFieldOrderEditorMovesAFieldUpAndSavesTheOrder()
        Using f As New frmEditFieldSort
            f.Initialize("INBOX")
            f.Show()
            Dim lw = f.FieldSorter.lw
            Assert.Equal({"DocId", "Kreditor", "KreditorNo", "InvoiceNo", "InvoiceDate", "PaymentDate", "Belob", "CurrencyCode", "IsCreditNote", "Note", "Forfalds_dato", "FlowProfileId", "CVR", "Department", "DocumentType"},
                         lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            Dim press = Sub(k As Keys) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lw, {New KeyEventArgs(k)})
            lw.Items(0).Selected = True
            press(Keys.F5)
            lw.SelectedItems.Clear()
            lw.Items(10).Selected = True
            For i = 1 To 5
                press(Keys.F5)
            Next
            f.FieldSorter.btnSave.PerformClick()
        End Using
        s.InvoiceFields.ClearCache()
        Assert.Equal({"DocId", "Kreditor", "KreditorNo", "InvoiceNo", "InvoiceDate", "Forfalds_dato", "PaymentDate"},
                     s.Invoices.GetInvoiceEditFields("INBOX").Take(7).Select(Function(x) x.ColumnName).ToArray())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Picks the company in the move dialog of Move documents; the text of the message box that follows, if one does.</summary>
    Private Function MoveTo(serial As String) As String
        Dim shown As String = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                               If f Is Nothing Then Return
                               Dim pick = f.Controls.OfType(Of ComboBox).SingleOrDefault()
                               If pick IsNot Nothing Then
                                   pick.SelectedValue = serial
                                   CType(f.AcceptButton, Button).PerformClick()
                               Else
                                   t.Dispose()
                                   shown = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                   f.Close()
                               End If
                           End Sub
        t.Start()
        List.btnMoveDocuments.PerformClick()
        t.Dispose()
        Return shown
    End Function

    ''' <summary>Move documents sends the invoice, with its document and accounting, into the inbox of the invoice company picked; a contract archive picked is refused with the server's reason.</summary>
    <Fact>
    Public Sub MoveDocumentsSendsTheInvoiceToTheInvoiceCompanyPicked()
        Open("INBOX")
        Pick(1001)
        Assert.True(List.btnMoveDocuments.Visible)
        Assert.Equal("1001: Fjord Kontrakter - Contracts is not an invoice company." & Environment.NewLine, MoveTo("20001"))
        Assert.Equal({1003, 1002, 1001}, Listed())
        Assert.Null(MoveTo("10002"))
        Assert.Equal({1003, 1002}, Listed())
        Assert.Null(SharedSession.Session.Invoices.GetItemRow(Id(1001)))

        Screen.Dispose()
        Server.SignIn(Server.Anna, Server.AnnaPassword, "10002")
        Open("INBOX")
        Assert.Equal({1}, Listed())
        Dim moved = SharedSession.Session.Invoices.GetItemRow(Id(1001))
        Assert.Equal({"F-2024-118", Server.Anna}, {moved("InvoiceNo"), moved("Owner")})
        Assert.Equal("invoice-1001.pdf", SharedSession.Session.Invoices.GetDocumentList(Id(1001)).Single().OrgFilename)
        Assert.Empty(Server.Errors)
    End Sub
End Class
