Imports Syveza.BFOnline.Library.Enums
Imports System.IO

''' <summary>The invoice documents and their checks through the session's services, against the server stand-in (fresh data for each test).</summary>
Public Class DocumentsTests
    Implements IDisposable

    Private ReadOnly Srv As New Server
    Private ReadOnly S As Session

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        S = Srv.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Srv.Dispose()
    End Sub

    Private Shared Function Id(docId As Integer) As Guid
        Return New Guid("88888888-0000-0000-0000-00000000" & docId)
    End Function

    ''' <summary>A file of the given name and text in a folder of its own, as the user picks it.</summary>
    Private Shared Function UserFile(name As String, text As String) As String
        Dim file = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName, name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    ''' <summary>
    ''' An uploaded file becomes a new invoice in the uploader's inbox whose document
    ''' comes back from the archive; a file attached to an invoice is listed in its folder and comes back too.
    ''' </summary>
    <Fact>
    Public Sub AnUploadedFileBecomesAnInboxInvoiceAndAnAttachedFileIsListedWithTheInvoice()
        Dim uploaded As Entities.Document = Nothing
        Dim handler As Documents.onFileUploadEventHandler = Sub(e) uploaded = e.Document
        AddHandler S.Documents.onFileUpload, handler
        Dim invoice = UserFile("hanse-4711.pdf", "INVOICE 4711")
        S.Documents.UploadFiles({invoice}, Guid.Empty)
        RemoveHandler S.Documents.onFileUpload, handler

        Assert.False(File.Exists(invoice))
        Dim row = S.Invoices.GetItemRow(uploaded.ItemId)
        Assert.Equal({Server.Anna, "0"}, {row("Owner").ToString, row("FlowStatus").ToString})
        Assert.Equal({Server.Anna}, S.Flow.GetItemOwners(uploaded.ItemId).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("UserLogin").ToString))
        Dim document = S.Invoices.GetDocumentList(uploaded.ItemId).Single()
        Assert.Equal("hanse-4711.pdf", document.OrgFilename)
        document.EnsureDownload()
        Assert.Equal("INVOICE 4711", File.ReadAllText(document.LocalReadonlyFilePath))

        S.Invoices.ImportNewFiles({UserFile("delivery-note.pdf", "DELIVERY NOTE 118")}, False, Id(1003))
        Dim attached = S.Documents.GetDocumentsInFolder(Id(1003), True).Single()
        Assert.Equal("delivery-note.pdf", attached.OrgFilename)
        attached.EnsureDownload()
        Assert.Equal("DELIVERY NOTE 118", File.ReadAllText(attached.LocalReadonlyFilePath))
        Assert.Equal(1, S.Invoices.GetDocumentList(Id(1003)).Count)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>With no document shown, as after the caches are cleared, the current file reads as Nothing and no error is reported.</summary>
    <Fact>
    Public Sub TheCurrentFileReadsAsNothingWhenNoDocumentIsShown()
        S.Invoices.ClearAllCache()
        Assert.Null(S.Invoices.CurrentFile)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>
    ''' The seeded data rules refuse an invoice without a number in a flow, with the verdict
    ''' first and one formatted, translated line per failed rule; without Force they run only in the contexts
    ''' the DOCUMENT_VALIDATION setting names (6: flow and export), and bad arguments are refused.
    ''' </summary>
    <Fact>
    Public Sub ValidationRefusesAnInvoiceWithoutANumberInTheContextsTheSettingNames()
        Dim row = S.Invoices.GetItemRow(Id(1003))
        row("InvoiceNo") = ""
        S.Invoices.RowChanged = True
        S.Invoices.SaveItemRow(row)

        Assert.Equal({"false", "- The invoice number is missing."}, S.Validation.Validate(Id(1003), ValidationContext.Flow, "- {0}", False))
        Assert.Empty(S.Validation.Validate(Id(1003), ValidationContext.Approve, "{0}", False))
        Assert.Empty(S.Validation.Validate(Id(1002), ValidationContext.Export, "{0}", False))
        Assert.Equal({"False", "The invoice number is missing."}, S.ApiClient.DocumentValidation(Id(1003), ValidationContext.Export))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() S.Validation.Validate(Id(1003), CType(3, ValidationContext), "{0}", True))
        Assert.Throws(Of ArgumentNullException)(Function() S.Validation.Validate(Id(1003), ValidationContext.Flow, Nothing, True))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>
    ''' An invoice sent to the ERP export is queued for the company's integration (the token
    ''' names it) and a re-export queues it again; invoices merged into another become its attachments and leave
    ''' the lists.
    ''' </summary>
    <Fact>
    Public Sub ExportQueuesTheInvoiceForTheIntegrationAndMergedInvoicesBecomeAttachments()
        Dim api = S.ApiClient
        ' The token names e-conomic for invoices (document type 0) and the Match integration (5); the export queues the invoice's.
        Assert.Equal({New List(Of Integer) From {2, 0}, New List(Of Integer) From {2, 5}}, api.Token.integrations)
        Assert.True(api.ExportItems(New List(Of BFOnline.Library.DTO.ExportRequestDTO) From {New BFOnline.Library.DTO.ExportRequestDTO(Id(1001), False, Nothing)}))
        Dim status = api.GetExportStatus(Id(1001)).Single()
        Assert.Equal({IntegrationType.ECONOMIC, ExportState.ExportReady}, {CType(status.IntegrationTypeId, Object), status.Status})
        Assert.True(api.ReExportItem(Id(1001), IntegrationType.ECONOMIC))
        Assert.Equal(ExportState.ReExport, api.GetExportStatus(Id(1001)).Single().Status)
        Assert.False(api.ReExportItem(Id(1002), IntegrationType.ECONOMIC))

        Assert.True(api.MergeDocuments(Id(1005), New List(Of Guid) From {Id(1003)}))
        Assert.Equal("invoice-1003.pdf", S.Documents.GetDocumentsInFolder(Id(1005), True).Single().OrgFilename)
        Assert.Equal(FlowStatus.Deleted, CType(S.Invoices.GetItemRow(Id(1003))("FlowStatus"), FlowStatus))
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>A document put under its new version keeps that parent when its check-out is read before the save.</summary>
    <Fact>
    Public Sub ADocumentKeepsItsNewParentWhenItsCheckOutIsReadBeforeTheSave()
        Dim older As New Entities.Document(New Guid("aaaaaaaa-0000-0000-0000-000000001003"), S)
        older.ParentFolderId = New Guid("aaaaaaaa-0000-0000-0000-000000001004")
        Assert.False(older.IsCheckedOut)
        older.Save()
        Assert.Equal(New Guid("aaaaaaaa-0000-0000-0000-000000001004"), New Entities.Document(older.Id, S).ParentFolderId)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>An OIO invoice file read into its fields (its totals in any culture) and rendered to HTML in the scan folder through the cache folder's override.xsl.</summary>
    <Fact>
    Public Sub AnOIOInvoiceFileIsReadAndRenderedToHtml()
        Dim xsl = S.Invoices.CacheFolder & "\override.xsl"
        File.WriteAllText(xsl, "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""><xsl:output method=""html""/>" &
                               "<xsl:template match=""/"">Invoice <xsl:value-of select=""/Invoice/*[local-name()='ID']""/></xsl:template></xsl:stylesheet>")
        Dim xml = UserFile("invoice-4711.xml", "<Invoice xmlns:com=""urn:oio:com""><com:ID>4711</com:ID><com:IssueDate>2024-03-01</com:IssueDate>" &
            "<com:TypeCode>PIE</com:TypeCode><com:ReferencedOrder><com:BuyersOrderID>PO-9</com:BuyersOrderID></com:ReferencedOrder>" &
            "<com:SellerParty><com:ID>DK12345678</com:ID><com:PartyName><com:Name>Hanse Supply</com:Name></com:PartyName></com:SellerParty>" &
            "<com:PaymentMeans><com:PaymentDueDate>2024-03-31</com:PaymentDueDate></com:PaymentMeans>" &
            "<com:LegalTotals><com:LineExtensionTotalAmount>1000.00</com:LineExtensionTotalAmount><com:ToBePaidTotalAmount>1250.50</com:ToBePaidTotalAmount></com:LegalTotals></Invoice>")
        S.Invoices.ScanFolder = Path.GetDirectoryName(xml)

        Dim oio As New Entities.OIOInvoice(xml)
        File.Delete(xsl)
        Assert.Equal({"4711", "Hanse Supply", "PO-9"}, {oio.Invoicenumber, oio.SellerName, oio.PurchaseOrder})
        Assert.Equal({New Date(2024, 3, 1), New Date(2024, 3, 31)}, {oio.InvoiceDate, oio.DueDate})
        Assert.Equal({1000.0, 1250.5}, {oio.TotalAmountNoTax, oio.TotalAmountWithTax})
        Assert.Equal("Invoice 4711", File.ReadAllText(oio.HTMLFileName).Trim())
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>An FTP engine chosen is the one read back, also after the settings are read again.</summary>
    <Fact>
    Public Sub TheFtpEngineChosenIsTheOneUsed()
        S.Documents.FTPEngine = FTPEngineType.MyComputerNetwork
        S.Configuration.ClearCache()
        Assert.Equal(FTPEngineType.MyComputerNetwork, S.Documents.FTPEngine)
        S.Documents.FTPEngine = FTPEngineType.EnterpriseDT
        Assert.Equal(FTPEngineType.EnterpriseDT, S.Documents.FTPEngine)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>Reading the creditor mappings (as the creditor fields do) leaves the OIO mappings as they are; the seed has none for OIO.</summary>
    <Fact>
    Public Sub ReadingTheCreditorMappingsLeavesTheOIOMappingsAsTheyAre()
        Assert.Equal({"Name", "CreditorNumber", "CurrencyCode"}, S.Invoices.GetColumnMappings("CRED").Select(Function(m) m.SourceColumn))
        Assert.Empty(S.Invoices.GetOIOColumnMappings())
        Assert.Empty(Srv.Errors)
    End Sub
End Class
