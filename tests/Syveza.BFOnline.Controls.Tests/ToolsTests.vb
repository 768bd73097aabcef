Imports Syveza.BFOnline.Controls

''' <summary>
''' Tools area, this part's leftovers against the server stand-in with fresh data: the creditor picker's editor
''' stores what is added or edited in it, the approved folder's "approve in NovemberFirst" button, and the search window.
''' </summary>
Partial Public Class ListJobTests

    ''' <summary>Fills in the creditor editor the picker opens next and presses its OK, as the user does.</summary>
    Private Shared Sub Fill(fields As Dictionary(Of String, String))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of frmCreditor)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   For Each field In fields
                                       f.Controls.Find(field.Key, True).Single().Text = field.Value
                                   Next
                                   CType(f.Controls.Find("btnOK", True).Single(), Button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub ACreditorAddedOrEditedInThePickerIsStoredAndListed()
        Using picker = CreditorPicker()
            Dim dg = CType(picker.Controls.Find("dg", True).Single(), DataGridView)
            Dim tools = CType(picker.Controls.Find("ToolStrip1", True).Single(), ToolStrip)
            Fill(New Dictionary(Of String, String) From {{"txtName", "Nordisk Kaffe ApS"}, {"txtNo", "5010"}})
            tools.Items("BtnAdd").PerformClick()
            Assert.Equal("Nordisk Kaffe ApS", SharedSession.Session.ApiClient.GetCreditorByNumber("5010").Name)
            Assert.Contains(dg.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("CreditorNumber").Value) = "5010")

            dg.CurrentCell = dg.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("CreditorNumber").Value) = "5002").Cells("Name")
            Fill(New Dictionary(Of String, String) From {{"txtCVR", "98765432"}})
            tools.Items("btnEdit").PerformClick()
        End Using
        Dim edited = SharedSession.Session.ApiClient.GetCreditors(Nothing).Single(Function(c) c.CreditorNumber = "5002")
        Assert.Equal("98765432", edited.CVR)
        Assert.Equal("Odense C", edited.City)
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub AdministratorsApproveTheApprovedInvoicesOnTheBanksPage()
        Open("APPROVED")
        Assert.True(List.btnApproveInNovemberFirst.Available)
        ' The page the button opens (its address, the known limit under Mono, is not opened here).
        Assert.Equal("https://bank.novemberfirst.example/approve/<customerno>", SharedSession.Session.ApiClient.GetApproveUrl())
    End Sub

    <Fact>
    Public Sub SearchFindsTheInvoicesOfTheCreditorAndDateGivenAndRefusesAnAmountThatIsNoNumber()
        Using f As New frmSuperSearch()
            f.Initialize("ALL")
            f.Show()
            Dim fields = f.ctFields.InvoicefieldControls.ToDictionary(Function(c) c.iField.ColumnName)
            Dim found = Function() f.dg.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray
            fields("KreditorNo").txtText.Text = "5003"
            f.btnSearch.PerformClick()
            Assert.Equal({1005, 1003}, found())
            ' One date finds the invoices dated that day (1003 is dated 4 days ago), and so does a range that starts on it.
            fields("InvoiceDate").dt1.Value = Date.Today.AddDays(-4)
            f.btnSearch.PerformClick()
            Assert.Equal({1003}, found())
            Assert.StartsWith("1 rows found in ", f.lblSearchTime.Text)
            fields("InvoiceDate").dt2.Value = Date.Today.AddDays(-1)
            f.btnSearch.PerformClick()
            Assert.Equal({1003}, found())
            ' A mistake in an amount: the search says so and lists nothing.
            Dim said As String = Nothing
            fields("Belob").txtNum1.Text = "abc"
            Answer(Of Form)(Sub(box)
                                said = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                box.Close()
                            End Sub)
            f.btnSearch.PerformClick()
            Assert.Contains("Invalid number: abc", said)
            Assert.Empty(found())
        End Using
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub SearchFindsTheInvoiceOfAnAmountTypedWithADecimalComma()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nb-NO")
        ' A refused amount is said in a message box, which is closed so that the test fails instead of waiting.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)?.Close()
        Try
            Using f As New frmSuperSearch()
                f.Initialize("ALL")
                f.Show()
                f.ctFields.InvoicefieldControls.Single(Function(c) c.iField.ColumnName = "Belob").txtNum1.Text = "3480,50"
                closer.Start()
                f.btnSearch.PerformClick()
                Assert.Equal({1002}, f.dg.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray)
            End Using
        Finally
            closer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Empty(Server.Errors)
    End Sub
End Class
