Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Syveza.BFOnline.Controls

''' <summary>
''' Creditors area: 011's creditor picker and the Excel report order, against the server
''' stand-in with fresh data.
''' </summary>
Partial Public Class ListJobTests

    ''' <summary>
    ''' The creditor picker, opened as the search folder's button next to Kreditor opens it; the invoice
    ''' workspace joins the creditor service to the session first.
    ''' </summary>
    Private Shared Function CreditorPicker() As frmCreditors
        Dim service As New Global.BFOnline.Creditor.Creditors(SharedSession.Session)
        Dim picker As New frmCreditors
        picker.Initialize(True, "", True)
        picker.Show()
        ' Lets the shown picker handle its pending load and layout messages, so the grid is filled
        ' and sized before a test reads it.
        Application.DoEvents()
        Return picker
    End Function

    ''' <summary>Clicks the button, closing each message it shows; returns the messages' captions.</summary>
    Private Shared Function Click(button As Control) As List(Of String)
        ' Captions are collected in the order the dialogs appear, so a caller can assert both
        ' which messages came and their sequence.
        Dim seen As New List(Of String)
        ' A WinForms timer ticks on the UI thread. While PerformClick is blocked inside a modal
        ' dialog, that dialog's message loop keeps pumping, so Tick runs and can close the dialog.
        ' Leaving the Using block disposes the timer, which stops it once the click has returned.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' ToList takes a snapshot first, because setting
                                       ' DialogResult closes the form and would change OpenForms
                                       ' during the loop.
                                       For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           seen.Add(f.Text)
                                           ' Cancel closes each modal form found, so a click that
                                           ' shows two messages in a row yields two captions, and
                                           ' a click that shows none yields an empty list.
                                           f.DialogResult = DialogResult.Cancel
                                       Next
                                   End Sub
            timer.Start()
            ' Throws InvalidCastException for any control that is not a Button.
            CType(button, Button).PerformClick()
        End Using
        Return seen
    End Function

    <Fact>
    Public Sub ThePickerShowsItsColumnsAcrossTheGridAndHandsOnTheCreditorSearchedFor()
        Using picker = CreditorPicker()
            Dim dg = CType(picker.Controls.Find("dg", True).Single(), DataGridView)
            ' Only visible columns count, taken in the order the user sees them (DisplayIndex),
            ' not the order they were added.
            Dim shown = dg.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Assert.Equal({"Name", "CreditorNumber", "CVR", "Address1", "ZipCode", "City", "PhoneNumber", "PaymentDays", "CurrencyCode",
                          "SplitInvoice_Use", "SplitInvoice_FinanceAccount", "Country", "CountryCode", "Risk"}, shown.Select(Function(c) c.Name))
            ' The visible widths together must cover more than 90% of the grid's client width; at
            ' 1000 px they must add up to over 900 px.
            Assert.True(shown.Sum(Function(c) c.Width) > dg.ClientSize.Width * 0.9)
            ' Refresh (as Add and Insert after their dialog) reloads the company's creditors. (The list the
            ' picker opens with is the session's, which an earlier test's company may have filled.)
            Dim listed = SharedSession.Session.ApiClient.GetCreditors(Nothing).Count
            ' Refresh reloads the company's creditors, so the row count is compared only after it
            ' and not against the opening list.
            CType(picker.Controls.Find("ToolStrip1", True).Single(), ToolStrip).Items("btnUpdate").PerformClick()
            ' The reload must keep the same visible columns in the same display order.
            Assert.Equal(shown.Select(Function(c) c.Name), dg.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name))
            Assert.Equal(listed, dg.Rows.Count)

            ' Typed into the search box, the row clicked and Enter.
            picker.Controls.Find("txtSearch", True).Single().Text = "5002"
            ' After the search, row 0 is the creditor that matches the typed text; making one of
            ' its cells current puts the row under Enter.
            dg.CurrentCell = dg.Rows(0).Cells("Name")
            ' OnKeyDown is Protected, so it is reached through reflection to deliver Enter as a
            ' keypress would.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {New KeyEventArgs(Keys.Enter)})
            ' Enter on the row accepts the picker with OK, and the row's creditor becomes
            ' SelectedCreditor.
            Assert.Equal(DialogResult.OK, picker.DialogResult)
            Assert.Equal("Elvaerket ApS", picker.SelectedCreditor.Name)
        End Using
    End Sub

    <Fact>
    Public Sub AnOrderedExcelReportIsStoredAndMadeFromTheInvoicesAndASecondOrderForTheDayIsRefused()
        Dim session = SharedSession.Session
        ' As the Tools menu's report item hands its name to the order form.
        Dim report = session.ExcelReports.getExcelReportByName("Open invoices")
        Dim captions As New List(Of String)
        ' Two identical orders are placed on the same day: the first is accepted and the second
        ' refused.
        For Each attempt In {1, 2}
            Using order As New frmCreateExcelReport(report)
                order.Show()
                order.Controls.Find("EmailText", True).Single().Text = "bogholder@nordlys.example"
                ' Each attempt records the captions of the messages that the OK button shows.
                captions.AddRange(Click(order.Controls.Find("OKBtn", True).Single()))
                ' After the accepted order the form is no longer visible, while after the refused
                ' one it stays open, so Visible equals attempt = 2.
                Assert.Equal(attempt = 2, order.Visible)
            End Using
        Next
        ' Expects exactly one INFO message for the first order and one ERRORS message for the
        ' second, in that order.
        Assert.Equal({session.Translate.GetText("INFO"), session.Translate.GetText("ERRORS")}, captions)

        ' Single proves that the refused order stored no second row.
        Dim stored = session.Invoices.ExecuteSQL("SELECT Email, Receive_Date, FileData FROM ExcelReportOrders").Tables(0).Rows.Cast(Of DataRow)().Single()
        Assert.Equal("bogholder@nordlys.example", stored("Email"))
        ' The report is due the day after it is ordered; only the date part is compared.
        Assert.Equal(Date.Today.AddDays(1), CDate(stored("Receive_Date")).Date)
        ' FileData holds an .xlsx workbook, which is a ZIP package whose sheets are XML entries
        ' under xl/worksheets/.
        Using xlsx As New ZipArchive(New MemoryStream(CType(stored("FileData"), Byte())))
            Dim sheet = New StreamReader(xlsx.Entries.First(Function(e) e.FullName.StartsWith("xl/worksheets/")).Open()).ReadToEnd()
            ' The first sheet's XML must contain a value taken from the invoices, showing that the
            ' report was built from them.
            Assert.Contains("77812", sheet)
        End Using
    End Sub

    ''' <summary>Kontorland in 011's creditor editor, as the picker's Edit opens it.</summary>
    Private Shared Function KontorlandEditor() As frmCreditor
        Dim service As New Global.BFOnline.Creditor.Creditors(SharedSession.Session)
        Dim editor As New frmCreditor With {.ShowInTaskbar = False}
        ' This id belongs to the creditor whose number is 5001, which the address test reads back
        ' from the Creditors table.
        editor.Initialize(New Guid("77777777-0000-0000-0000-000000005001"))
        editor.Show()
        ' Pumps pending messages so the editor's controls are loaded before the test reads them.
        Application.DoEvents()
        Return editor
    End Function

    <Fact>
    Public Sub TheEditorsSplitDialogAddsRelationsWithTheCompanyUserAndRefusesATakenSplitId()
        Dim captions As New List(Of String)
        Using editor = KontorlandEditor()
            ' Each pair is a user and a split id. The third pair's id AAR is already in the
            ' creditor's split list, so only that pair is refused.
            For Each relation In {({"Bo Holm", "KBH"}), ({"Cecilie Dahl", "ODE"}), ({"Dan Krogh", "AAR"})}
                Using dialog As New frmAddSplitRelationCreditor(Guid.Empty, editor.Cred)
                    dialog.Show()
                    dialog.UserCombo.SelectedItem = relation(0)
                    dialog.FlowCombo.SelectedItem = "Standard"
                    dialog.SplitTextBox.Text = relation(1)
                    ' The message captions of all three dialogs' clicks are gathered into one
                    ' list.
                    captions.AddRange(Click(dialog.AddBtn))
                End Using
            Next
            ' Each entry is compared as its text plus its third column (the split id). The two
            ' accepted relations appear, and the refused AAR pair adds no entry.
            Assert.Equal({"Anna Berg AAR", "Bo Holm CPH", "Bo Holm KBH", "Cecilie Dahl ODE"},
                         editor.Cred.SplitList_Kreditor.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(2).Text))
        End Using
        ' Only the refused relation shows a message, and that message is an error.
        Assert.Equal({SharedSession.Session.Translate.GetText("ERRORS")}, captions)
        ' Reads back the user login stored for each new split id, ordered KBH then ODE to match
        ' the expected array.
        Dim stored = SharedSession.Session.Invoices.ExecuteSQL("SELECT u.UserLogin FROM SplitRelations r JOIN Users u ON u.Id = r.UserId WHERE r.SplitId IN ('KBH', 'ODE') ORDER BY r.SplitId").Tables(0)
        Assert.Equal({Server.Bo, "cecilie@nordlys.example"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString))
    End Sub

    <Fact>
    Public Sub TheEditorShowsAndStoresTheAddressContactAndCurrency()
        Using editor = KontorlandEditor()
            Dim page = editor.Cred.MyTab.TabPages(0)
            For Each field As Control In {editor.Cred.txtAdr1, editor.Cred.txtConName, editor.Cred.CboCur}
                ' Converts each field's bounds to the first tab page's coordinates and requires
                ' them to lie fully inside the page, so none of the three fields is clipped or off
                ' the page.
                Assert.True(page.ClientRectangle.Contains(page.RectangleToClient(field.RectangleToScreen(field.ClientRectangle))), field.Name)
            Next
            Assert.Equal("Industrivej 4", editor.Cred.txtAdr1.Text)
            editor.Cred.txtAdr2.Text = "Bygning B"
            editor.Cred.txtConName.Text = "Mette Lund"
            ' Picks the currency by its code rather than by list position.
            editor.Cred.CboCur.SetSelectedByCode("EUR")
            ' OK stores the edited values; the query after the Using block checks them in the
            ' database.
            editor.Cred.btnOK.PerformClick()
        End Using
        Dim stored = SharedSession.Session.Invoices.ExecuteSQL("SELECT Address2, ContactName, CurrencyCode FROM Creditors WHERE CreditorNumber = '5001'").Tables(0).Rows(0)
        ' Compares the three stored values as strings, in the order the SELECT lists them.
        Assert.Equal({"Bygning B", "Mette Lund", "EUR"}, stored.ItemArray.Select(Function(v) v.ToString))
    End Sub
End Class
