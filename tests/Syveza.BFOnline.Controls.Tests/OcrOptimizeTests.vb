Imports System.IO
Imports Syveza.BFOnline.Controls

''' <summary>
''' The document pane's OCR optimisation request, against the server stand-in (fresh data,
''' signed in as Anna). The invoice list and the document pane sit beside the folder tree: a row made active shows
''' its invoice in the pane.
''' </summary>
Partial Public Class ListJobTests

    <Fact>
    Public Sub OptimizeShowsOnAPaperflowInvoiceAndMailsSupportTheTemplateFilledFromIt()
        Dim pane = OpenWithDocumentPane("INBOX")
        Dim optimize = CType(pane.Controls.Find("ToolBar", True).Single(), ToolStrip).Items("btnOptimizeOCR")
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
