' Reads an invoice XML file into typed fields and renders it as an HTML file. The XML-path
' constructor loads the document and picks out the root Invoice element and its direct com:
' children. It reads the due date, seller, referenced order, totals, note, issue date, number and
' type code from them, then calls TransFormToHTML. Values are exposed through typed read-only
' properties and through a default indexer keyed by name, which SaveDataToItems uses to copy
' mapped values into an item's data row. Folder paths, lookups and error reporting all go through
' the session, which the path constructor takes from SharedSession.
Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Net

Namespace Entities
    Public Class OIOInvoice
        Dim _TotalNoTax As Double = 0
        Dim _TotalWithTax As Double = 0
        Dim _InvoiceNumber As String = String.Empty
        Dim _InvoiceDate As Date
        Dim _InvoiceNote As String = String.Empty
        Dim _TypeCode As String = String.Empty
        Dim _SellerName As String = String.Empty
        Dim _SellerCVR As String = String.Empty
        Dim _SellerOrder As String = String.Empty
        ''' <summary>
        ''' _SellerOrderDate and _DueDate keep the Date default when their element holds text that
        ''' does not split into a valid year, month and day.
        ''' </summary>
        Dim _SellerOrderDate As Date
        Dim _XMLFile As String = String.Empty
        Dim _HTMLFilename As String = String.Empty
        Dim _DueDate As Date
        ''' <summary>
        ''' The session supplies folder paths, item lookups, column mappings and exception
        ''' reporting; the Session-only constructor sets nothing else, so no invoice data is read
        ''' and no HTML file is produced.
        ''' </summary>
        Dim _session As Session

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Parses the file eagerly. A missing Invoice root, or a missing PaymentMeans, SellerParty,
        ''' ReferencedOrder, LegalTotals, IssueDate, ID or TypeCode element, ends in an exception,
        ''' because each one is used without a Nothing check.
        ''' </summary>
        Public Sub New(XMLFile As String)
            Me.New(SharedSession.Session)
            _XMLFile = XMLFile

            Dim xDoc As New XmlDocument()

            Dim xInvoiceNumber As XmlNode = Nothing
            Dim xIssueDate As XmlNode = Nothing
            Dim xInvoiceNote As XmlNode = Nothing
            Dim xTypeCode As XmlNode = Nothing
            Dim xSellerParty As XmlNode = Nothing
            Dim xReferencedOrder As XmlNode = Nothing
            Dim xPaymentMeans As XmlNode = Nothing

            xDoc.Load(XMLFile)

            Dim xInvoice As XmlNode = Nothing
            Dim xLegalTotals As XmlNode = Nothing

            ' Only top-level nodes are scanned, so the root must be named exactly Invoice with no
            ' prefix; a declaration or comment node fails the name test and is passed over.
            For Each xNode As XmlNode In xDoc.ChildNodes
                If xNode.Name = "Invoice" Then xInvoice = xNode
            Next

            ' Names are matched exactly, including the com: prefix, except LegalTotals, which
            ' ignores case; if an element repeats, the last one wins.
            For Each xNode As XmlNode In xInvoice.ChildNodes
                If xNode.Name = "com:SellerParty" Then xSellerParty = xNode
                If xNode.Name.ToLower = "com:legaltotals" Then xLegalTotals = xNode
                If xNode.Name = "com:ID" Then xInvoiceNumber = xNode
                If xNode.Name = "com:IssueDate" Then xIssueDate = xNode
                If xNode.Name = "com:Note" Then xInvoiceNote = xNode
                If xNode.Name = "com:TypeCode" Then xTypeCode = xNode
                If xNode.Name = "com:ReferencedOrder" Then xReferencedOrder = xNode
                If xNode.Name = "com:PaymentMeans" Then xPaymentMeans = xNode
            Next

            ' The due date text is split on hyphens into year, month and day strings that Date's
            ' constructor converts; a bad or short value is swallowed, leaving _DueDate unset.
            For Each m In xPaymentMeans.ChildNodes
                Dim node As XmlNode = m
                If node.Name = "com:PaymentDueDate" Then
                    Dim arr As String() = node.InnerText.Split("-")
                    Try
                        _DueDate = New Date(arr(0), arr(1), arr(2))
                    Catch ex As Exception
                    End Try
                End If
            Next

            For Each m In xSellerParty.ChildNodes
                Dim node As XmlNode = m
                Debug.WriteLine("Seller: " + node.Name)
                ' The seller name is the text of PartyName's first child. InnerXml keeps entities
                ' escaped, so "&amp;" stays as five characters.
                If node.Name = "com:PartyName" Then _SellerName = node.ChildNodes(0).InnerXml
                If node.Name = "com:ID" Then _SellerCVR = node.InnerXml
            Next

            For Each m In xReferencedOrder.ChildNodes
                Dim node As XmlNode = m
                ' BuyersOrderID fills _SellerOrder, which the indexer and the property expose
                ' under the name PurchaseOrder.
                If node.Name = "com:BuyersOrderID" Then _SellerOrder = node.InnerXml
                If node.Name = "com:IssueDate" Then
                    Dim arr As String() = node.InnerXml.Split("-")
                    Try
                        _SellerOrderDate = New Date(arr(0), arr(1), arr(2))
                    Catch ex As Exception
                    End Try
                End If
            Next

            Dim xLegalTotalsLine As XmlNode = Nothing
            Dim xLegalTotalsTBP As XmlNode = Nothing

            ' Enumerating the LegalTotals node walks its child nodes; the line-extension test
            ' ignores case and surrounding spaces, while the to-be-paid test is exact.
            For Each m In xLegalTotals
                Dim node As XmlNode = m

                If node.Name.ToLower.Trim = "com:LineExtensionTotalAmount".ToLower() Then xLegalTotalsLine = node
                If node.Name = "com:ToBePaidTotalAmount" Then xLegalTotalsTBP = node
            Next

            ' The note is optional: a missing Note element leaves _InvoiceNote empty instead of
            ' failing.
            Try
                _InvoiceNote = xInvoiceNote.InnerText
            Catch ex As Exception
            End Try
            ' Unlike the due and order dates, the issue date has no Try block, so a malformed
            ' value aborts construction.
            Dim dateArr As String() = xIssueDate.InnerXml.Split("-")
            _InvoiceDate = New Date(dateArr(0), dateArr(1), dateArr(2))
            _InvoiceNumber = xInvoiceNumber.InnerXml

            ' Both totals elements must exist. They are XML decimals ("1234.50" reads as 1234.5 in
            ' any culture).
            _TotalNoTax = Double.Parse(xLegalTotalsLine.InnerXml, Globalization.CultureInfo.InvariantCulture)
            _TotalWithTax = Double.Parse(xLegalTotalsTBP.InnerXml, Globalization.CultureInfo.InvariantCulture)

            _TypeCode = xTypeCode.InnerXml

            ' Runs last, so HTML is produced only after every field has been read without an
            ' exception.
            TransFormToHTML()
        End Sub

        ''' <summary>
        ''' Compiles override.xsl from the session's cache folder and writes the transformed invoice
        ''' into the scan folder under a fresh GUID name, so each call creates a new file and never
        ''' overwrites one. Paths are joined with a backslash.
        ''' </summary>
        Private Sub TransFormToHTML()
            If Not File.Exists(_XMLFile) Then
                Return
            End If

            Dim outputFile As String = Guid.NewGuid.ToString + ".html"

            Dim myResolver As New XmlUrlResolver
            myResolver.Credentials = CredentialCache.DefaultCredentials

            Dim myTransform As XslCompiledTransform = New XslCompiledTransform
            myTransform.Load(_session.Invoices.CacheFolder + "\override.xsl")
            myTransform.Transform(_XMLFile, _session.Invoices.ScanFolder + "\" + outputFile)

            _HTMLFilename = _session.Invoices.ScanFolder + "\" + outputFile
        End Sub

        ''' <summary>
        ''' Fetches the item's data set by id and fills the first row of its first table. For each
        ''' OIO column mapping, the value named by SourceColumn is read through the default indexer
        ''' and written to DestinationColumn. Any failure, including an empty table, is reported
        ''' through the session and not rethrown, so columns set before the error keep their new
        ''' values.
        ''' </summary>
        Public Sub SaveDataToItems(ByVal ItemId As Guid)
            Try
                _session.Invoices.DebugMessage("OIOInvoice", "SaveDataToItems")
                Dim ds As DataSet = _session.Invoices.GetItemsRowById(ItemId)
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                For Each m As ColumnMapping In _session.Invoices.GetOIOColumnMappings
                    dr(m.DestinationColumn) = Me(m.SourceColumn)
                Next
            Catch ex As Exception
                _session.Exceptions.Report("Entities.OIOInvoice.SaveDataToItems(ItemId=" & ItemId.ToString & "):" & ex.Message, ex)
            End Try
        End Sub

        Public ReadOnly Property DueDate() As Date
            Get
                Return _DueDate
            End Get
        End Property

        Public ReadOnly Property HTMLFileName() As String
            Get
                Return _HTMLFilename
            End Get
        End Property

        ''' <summary>
        ''' Looks up a value by name, ignoring case by upper-casing both sides: "invoiceNumber" and
        ''' "INVOICENUMBER" both reach _InvoiceNumber. The keys follow the property names, plus
        ''' IsCreditNote. An unknown name returns Nothing, and dates and totals come back boxed.
        ''' </summary>
        Default Public ReadOnly Property GetProperty(ByVal Name As String) As Object
            Get
                Select Case Name.ToUpper()
                    Case "PurchaseOrderDate".ToUpper()
                        Return _SellerOrderDate
                    Case "PurchaseOrder".ToUpper()
                        Return _SellerOrder
                    Case "SellerCVR".ToUpper()
                        Return _SellerCVR
                    Case "SellerName".ToUpper()
                        Return _SellerName
                    Case "TypeCode".ToUpper()
                        Return _TypeCode
                    Case "Note".ToUpper()
                        Return _InvoiceNote
                    Case "InvoiceDate".ToUpper()
                        Return _InvoiceDate
                    Case "Invoicenumber".ToUpper()
                        Return _InvoiceNumber
                    Case "TotalAmountNoTax".ToUpper()
                        Return _TotalNoTax
                    Case "TotalAmountWithTax".ToUpper()
                        Return _TotalWithTax
                    Case "xmlfilename".ToUpper()
                        Return _XMLFile
                    Case "duedate".ToUpper()
                        Return _DueDate
                    Case "IsCreditNote".ToUpper()
                        Return Me.IsCreditNote

                    Case Else
                        Return Nothing
                End Select
            End Get
        End Property

        ''' <summary>
        ''' True only for the exact, case-sensitive type code PCM; any other code, or an empty one,
        ''' counts as an ordinary invoice.
        ''' </summary>
        Public ReadOnly Property IsCreditNote As Boolean
            Get
                Select Case _TypeCode
                    Case "PCM"
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property XMLFileName() As String
            Get
                Return _XMLFile
            End Get
        End Property

        Public ReadOnly Property PurchaseOrderDate() As Date
            Get
                Return _SellerOrderDate
            End Get
        End Property

        Public ReadOnly Property PurchaseOrder() As String
            Get
                Return _SellerOrder
            End Get
        End Property

        Public ReadOnly Property SellerCVR() As String
            Get
                Return _SellerCVR
            End Get
        End Property

        Public ReadOnly Property SellerName() As String
            Get
                Return _SellerName
            End Get
        End Property

        Public ReadOnly Property TypeCode() As String
            Get
                Return _TypeCode
            End Get
        End Property

        Public ReadOnly Property Note() As String
            Get
                Return _InvoiceNote
            End Get
        End Property

        Public ReadOnly Property InvoiceDate() As Date
            Get
                Return _InvoiceDate
            End Get
        End Property

        Public ReadOnly Property Invoicenumber() As String
            Get
                Return _InvoiceNumber
            End Get
        End Property

        Public ReadOnly Property TotalAmountNoTax() As Double
            Get
                Return _TotalNoTax
            End Get
        End Property

        Public ReadOnly Property TotalAmountWithTax() As Double
            Get
                Return _TotalWithTax
            End Get
        End Property
    End Class
End Namespace
