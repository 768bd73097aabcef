Imports Faktura
Imports Syveza

''' <summary>
''' The invoice's fields and documents in the workspace against the server stand-in, fresh data for
''' each test: creditor picked, duplicates, attachments, validation and the e-invoice notice.
''' </summary>
Public Class DocumentsTests
    Implements IDisposable

    Private ReadOnly Srv As New Server
    Private ReadOnly S As Session
    Private Screen As Form
    Private M As MasterControl_Invoices

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        S = Srv.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Screen?.Dispose()
        Srv.Dispose()
    End Sub

    Private Shared Function Id(docId As Integer) As Guid
        Return New Guid("88888888-0000-0000-0000-00000000" & docId)
    End Function

    ''' <summary>The company's workspace on a form, opened on the inbox with the invoice selected.</summary>
    Private Sub Open(docId As Integer)
        M = New MasterControl_Invoices With {.Visible = False}
        M.Initialize()
        M.Visible = True
        M.MenuTree.SelectDefaultNode()
        Screen = New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(1200, 800)}
        M.Dock = DockStyle.Fill
        Screen.Controls.Add(M)
        Screen.Show()
        Application.DoEvents()
        Dim grid = CType(M.ctrlMainContents.cInvoicing.cList.Controls.Find("dg", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
        grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = docId)
        Application.DoEvents()
        Srv.Errors.Clear()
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

    ''' <summary>Issue 16 job 4: an invoice made a duplicate of another shows the duplicate panel, whose link lists both.</summary>
    <Fact>
    Public Sub AnInvoiceWithAnotherInvoicesCreditorAndNumberShowsTheDuplicatePanel()
        Open(1003)
        Assert.False(M.FrontFields.panelDublicates.Visible)
        Type("KreditorNo", "5002")
        Type("InvoiceNo", "77812")
        Assert.True(M.FrontFields.panelDublicates.Visible)
        Assert.Equal("1 Dublicates found", M.FrontFields.lblDublicates.Text)
        Dim listed As String() = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.OfType(Of frmInvoiceDubletter).FirstOrDefault(Function(x) x.Visible)
                               If d Is Nothing Then Return
                               t.Dispose()
                               listed = d.ctDub.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(2).Text).ToArray()
                               d.Close()
                           End Sub
        t.Start()
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(M.FrontFields.btnShowDublicates, {New LinkLabelLinkClickedEventArgs(M.FrontFields.btnShowDublicates.Links(0))})
        Assert.Equal({"1003 Not in flow", "1002 In flow"}, listed)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Issue 19 job 8: Tools ▸ Duplicates lists every invoice that has a duplicate, in one group per creditor and number.</summary>
    <Fact>
    Public Sub ToolsDuplicatesListsTheInvoicesThatShareCreditorAndNumber()
        Open(1001)
        Type("InvoiceNo", "F-2024-131")
        Dim groups As String() = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.OfType(Of frmInvoiceDubletter).FirstOrDefault(Function(x) x.Visible)
                               If d Is Nothing Then Return
                               t.Dispose()
                               groups = d.ctDub.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Group.Header & ": " & i.Text).ToArray()
                               d.Close()
                           End Sub
        t.Start()
        M.MainMenu.DubletterToolStripMenuItem.PerformClick()
        Assert.Equal({"Kontorland A/S (5001) - F-2024-131: 1001", "Kontorland A/S (5001) - F-2024-131: 1004"}, groups)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Issue 16 job 5: a creditor picked for the invoice fills its name, number, currency and due date.</summary>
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

    ''' <summary>Issue 16: the invoice's own flow field lies inside the field panel; a flow chosen with its "..." button is saved with the invoice.</summary>
    <Fact>
    Public Sub AFlowChosenInTheInvoicesFlowFieldIsSavedWithTheInvoice()
        Open(1003)
        Dim flow = Fields()("FlowProfileId").cboFlow
        Assert.True(flow.Visible)
        Assert.InRange(flow.Right, 1, flow.Parent.ClientSize.Width)
        Dim standard = S.Flow.GetStepFlowProfiles().Single(Function(p) p.Name = "Standard")
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Name = "frmFlowSelector")
                               If f Is Nothing Then Return
                               t.Dispose()
                               Dim dg = CType(f.Controls.Find("FlowAll", True).Single().Controls.Find("dg", True).Single(), DataGridView)
                               dg.CurrentCell = dg.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(1).Value) = "Standard").Cells(1)
                               CType(f.Controls.Find("btnOk", True).Single(), Button).PerformClick()
                           End Sub
        t.Start()
        CType(flow.Controls.Find("btnFlow", True).Single(), Button).PerformClick()
        Dim grid = CType(M.ctrlMainContents.cInvoicing.cList.Controls.Find("dg", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
        grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = 1002)
        Application.DoEvents()
        Assert.Equal(standard.Id, S.Invoices.GetItemRow(Id(1003))("FlowProfileId"))
        Assert.Empty(Srv.Errors)
    End Sub
End Class
