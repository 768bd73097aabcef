Imports System.IO
Imports Syveza.BFOnline.Controls

''' <summary>
''' Issue 51 gap 4: the document pane's OCR optimisation request, against the server stand-in (fresh data,
''' signed in as Anna). The invoice list and the document pane sit beside the folder tree, joined as the
''' invoice workspace joins them (012 ctrlInvoicing): a row made active shows its invoice in the pane.
''' </summary>
Public Class OcrOptimizeTests
    Implements IDisposable

    Private ReadOnly Server As New Server
    Private ReadOnly Screen As New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(1600, 900)}
    Private ReadOnly List As New ctrlDataList With {.Dock = DockStyle.Fill}
    Private ReadOnly Pane As New ctrldocument With {.Dock = DockStyle.Bottom, .Height = 450}

    Public Sub New()
        Server.SignIn(Server.Anna, Server.AnnaPassword)
        Dim tree As New ctrlMenuTree With {.Dock = DockStyle.Left, .SelectedViewName = "INBOX"}
        Screen.Controls.Add(List)
        Screen.Controls.Add(Pane)
        Screen.Controls.Add(tree)
        Screen.Show()
        List.Initialize()
        Pane.Initialize(Guid.NewGuid, False)
        tree.Initialize()
        tree.SelectDefaultNode()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Screen.Dispose()
        Server.Dispose()
    End Sub

    ''' <summary>Makes the invoice the list's active row, as a click does.</summary>
    Private Sub Pick(docId As Integer)
        Dim grid = List.docList.Grid
        grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = docId)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub OptimizeShowsOnAPaperflowInvoiceAndMailsSupportTheTemplateFilledFromIt()
        Dim optimize = CType(Pane.Controls.Find("ToolBar", True).Single(), ToolStrip).Items("btnOptimizeOCR")
        Pick(1003)
        Assert.False(optimize.Visible)
        Pick(1001)
        Assert.True(optimize.Visible)
        Assert.Equal("Optimize OCR", optimize.Text)

        Dim before = Date.Now.AddSeconds(-1)
        optimize.PerformClick()
        Dim mail = New DirectoryInfo(Microsoft.Office.Interop.Outlook.MailItem.DraftFolder).GetFiles("*.eml").Where(Function(f) f.LastWriteTime >= before).OrderBy(Function(f) f.LastWriteTime).Last()
        Dim text = File.ReadAllText(mail.FullName)
        mail.Delete()
        Assert.Contains("To: support@vendor.example", text)
        Assert.Contains("Subject: OCR optimisation request", text)
        Assert.Contains("Company: Nordlys A/S - Invoices (serial 10001)<br>User: anna@nordlys.example<br>Invoice: 1001<br>Paperflow id: PF-2024-000118", text)
        Assert.Empty(Server.Errors)
    End Sub
End Class
