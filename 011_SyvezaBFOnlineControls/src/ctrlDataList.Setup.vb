Imports System.Linq
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Syveza.Invoices
Imports Syveza.Entities
Imports Syveza.BFOnline.Library
Imports Syveza.BatchFlow4.Controls.ProkuraMatrix
Imports Syveza.BFOnline.Controls.DocumentList
Imports SyveZa.BatchFlow4.Controls.DocumentViewer
Imports SyveZa.Batchflow4.Controls.DocumentViewer.Events
Imports SyveZa.Batchflow4.Controls.DocumentViewer.Converters
Imports SyveZa.BatchFlow4.Controls.DocumentUtils
Imports Infragistics.Win.UltraWinEditors
Imports Syveza.BFOnline.Controls.Helpers
Imports SyveZa.BatchFlow4.Controls.DocumentViewer.UI.Enums
Imports Syveza.BFOnline.Controls.Dialogs.SharedSession
Imports Syveza.BFOnline.Controls.Dialogs
Imports System.ComponentModel

Partial Public Class ctrlDataList
    Inherits UserControl

    Public Sub Initialize()
        AddHandler Session.Invoices.onCurrentFileChanged, AddressOf CurrentFileChanged
        AddHandler Session.Invoices.OnTreeMenuChanged, AddressOf TreeMenuClick
        AddHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
        AddHandler Session.Invoices.onDisplayNoDocument, AddressOf DisplayNoDocument
        AddHandler Session.Invoices.ExecuteSearch, AddressOf ExecuteSearch
        AddHandler Session.Invoices.onApplyFilterToList, AddressOf onApplyFilter
        AddHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
        AddHandler Session.Invoices.onReloadCurrentList, AddressOf RefreshDatagridView
        AddHandler Session.Notes.onnoteCountChanged, AddressOf onNoteCountChanged
        AddHandler Session.Invoices.onItemUnlockedByForce, AddressOf SetDeleteButtonLock
        AddHandler Session.Invoices.onChangeRow, AddressOf onChangeRow

        AddHandler docList.DocumentListLoaded, AddressOf DocListLoaded
        AddHandler docList.DoPrint, AddressOf Print
        _ReadonlyUser = Session.AccessControl.Permissions.GetPermission("READONLY").Execute

        ' When GetOCRFolder returns an empty string, the OCR search label and box are hidden and
        ' their two table columns are set to an absolute width of zero, so the other search fields
        ' close up instead of keeping an empty space where the OCR fields were.
        If GetOCRFolder.Length < 1 Then
            Label_OCRSearch.Visible = False
            TextBox_OCRSearch.Visible = False
            ' The column indexes are read from where the two controls sit in the table, so the
            ' collapse follows them if the designer moves them; if both share one column, that
            ' column is simply set twice.
            For Each Column In {TableLayoutPanel_Search.GetColumn(Label_OCRSearch), TableLayoutPanel_Search.GetColumn(TextBox_OCRSearch)}
                TableLayoutPanel_Search.ColumnStyles(Column).SizeType = SizeType.Absolute
                TableLayoutPanel_Search.ColumnStyles(Column).Width = 0
            Next
        End If

        ' The grid handlers are attached only after docList.Initialize. On each selection change
        ' dg_SelectionChanged runs first and docList_SelectionChanged second, in the order they
        ' are added here.
        docList.Initialize()
        AddHandler docList.Grid.SelectionChanged, AddressOf dg_SelectionChanged
        AddHandler docList.Grid.SelectionChanged, AddressOf docList_SelectionChanged
        AddHandler docList.Grid.CursorChanged, AddressOf dg_CursorChanged

        ' Captions and the read-only button state are applied last, once every handler is attached
        ' and _ReadonlyUser has been read above.
        SetCaptions()
        SetReadonlyButtons()
    End Sub

    ''' <summary>
    ''' Detaches this control from the session and docList events, then drops the cached dataset,
    ''' view name, current menu item and Last value, so the next tree menu click starts from
    ''' nothing. Any exception is reported through Session.Exceptions and not rethrown.
    ''' </summary>
    Private Sub ClearCache()
        Try
            RemoveHandler Session.Invoices.onCurrentFileChanged, AddressOf CurrentFileChanged
            RemoveHandler Session.Invoices.OnTreeMenuChanged, AddressOf TreeMenuClick
            RemoveHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
            RemoveHandler Session.Invoices.onDisplayNoDocument, AddressOf DisplayNoDocument
            RemoveHandler Session.Invoices.onChangeRow, AddressOf onChangeRow
            RemoveHandler Session.Invoices.ExecuteSearch, AddressOf ExecuteSearch
            RemoveHandler Session.Invoices.onPrintDocument, AddressOf PrintDocument
            RemoveHandler Session.Invoices.onSaveDocumentAsFile, AddressOf SaveDocumentAsFile
            RemoveHandler Session.Invoices.onSendDocumentAsMail, AddressOf SaveDocumentAsMail
            RemoveHandler Session.Invoices.onApplyFilterToList, AddressOf onApplyFilter
            ' Because the handler removes itself, later raisings of onClearAllCache no longer
            ' reach this control until Initialize subscribes it again. The raising that is running
            ' now still completes, since a .NET event calls a fixed list of handlers.
            RemoveHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
            RemoveHandler docList.DocumentListLoaded, AddressOf DocListLoaded
            RemoveHandler docList.DoPrint, AddressOf Print

            ds = Nothing
            _ViewName = String.Empty
            _CurrentMenuItem = Nothing
            Last = ""
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the Match button shows for the current row. This needs a credit note with
    ''' match integration or a sales order with sales order integration, plus a current menu item
    ''' whose MATCH permission has Read or Execute set to "1". Example: a credit note with match
    ''' integration whose MATCH permission has Read "0" and Execute "0" keeps the button hidden.
    ''' </summary>
    Private Sub CurrentFileChanged()
        Dim HasRow = Session.Invoices.CurrentRow IsNot Nothing
        ' DocumentType stays Nothing when no row is current; the HasRow check below keeps it from
        ' being compared.
        Dim DocumentType = If(HasRow, Session.Invoices.CurrentRow("DocumentType"), Nothing)
        Dim HasMatchIntegration = Session.ApiClient.HasMatchIntegration
        Dim HasSalesOrderIntegration = Session.ApiClient.HasSalesOrderIntegration
        Dim ShowMatchButton As Boolean = False

        If HasRow Then
            If (DocumentType = DocumentTypes.CreditNote AndAlso HasMatchIntegration) OrElse (DocumentType = DocumentTypes.SalesOrder AndAlso HasSalesOrderIntegration) Then
                If _CurrentMenuItem IsNot Nothing Then
                    ' With no current menu item the button stays hidden even when the document
                    ' type and integration match.
                    ShowMatchButton = _CurrentMenuItem.Permissions("MATCH").Read = "1" OrElse _CurrentMenuItem.Permissions("MATCH").Execute = "1"
                End If
            End If
        End If

        If ShowMatchButton Then
            ' Captions are rewritten only when the button is shown. SetCaptions applies the same
            ' SALESORDER or MATCH choice when the language changes.
            If DocumentType = DocumentTypes.SalesOrder Then
                btnMatch.Text = Session.Translate.GetText("SALESORDER")
                btnMatch.ToolTipText = Session.Translate.GetText("SALESORDER")
            Else
                btnMatch.Text = Session.Translate.GetText("MATCH")
                btnMatch.ToolTipText = Session.Translate.GetText("MATCH")
            End If
        End If

        btnMatch.Visible = ShowMatchButton
    End Sub

    ''' <summary>
    ''' Puts the note count into the Notes button caption: a count of 3 gives the translated word
    ''' followed by " (3)". A count of zero or less shows the translated word alone.
    ''' </summary>
    Private Sub onNoteCountChanged(Count As Integer)
        Dim Text As String = String.Empty
        If Count > 0 Then
            btnNotes.Text = Session.Translate.GetText("NOTES") & " (" & Count.ToString & ")"
        Else
            btnNotes.Text = Session.Translate.GetText("NOTES")
        End If
    End Sub

    ''' <summary>
    ''' Forwards the accounting status change for one item to docList's handler, without acting on
    ''' it here.
    ''' </summary>
    Public Sub SetAccountingIcon(Status As ItemAccountingStatus, Item As Guid)
        docList.Invoices_onAccountingChanged(Status, Item)
    End Sub

    ''' <summary>
    ''' Rebuilds the advanced search grid. It first adds the current view's edit fields that are
    ''' shown in the list, then the visible columns of the "Kontering" list profile. Each column's
    ''' Name is "Field_" or "Accounting_" followed by the column name, and its Tag holds the .NET
    ''' type of its values. Rows are cleared as well, so any criteria already typed in are lost.
    ''' </summary>
    Private Sub InitializeSearch()
        Try
            DataGridView_Search.Rows.Clear()
            DataGridView_Search.Columns.Clear()
            Dim SortedColumns As New SortedList(Of Integer, DataGridViewColumn)
            Dim InvoiceFields As New List(Of Syveza.Entities.InvoiceField)
            Try
                ' If the fields cannot be fetched, for example when there is no current tree item,
                ' the method returns with the grid already emptied and reports nothing.
                InvoiceFields = Session.Invoices.GetInvoiceEditFields(Session.Invoices.CurrentTreeItem.ViewName)
            Catch ex As Exception
                Exit Sub
            End Try
            For Each Field As Syveza.Entities.InvoiceField In InvoiceFields
                ' Template combo columns are offered only when the AllowTemplates configuration
                ' key is "1".
                If Field.ShowInList AndAlso
                        (Field.ColumnType <> Enumerations.enumColumnType.CBOTEMPL OrElse Session.Configuration.GetKeyValue("AllowTemplates") = "1") Then
                    Dim Column As New DataGridViewTextBoxColumn
                    Column.Name = "Field_" & Field.ColumnName
                    Column.HeaderText = Session.Translate.GetColumnText(Field.ColumnTranslatorProfile, Field.ColumnName, Field.Label)
                    ' DocId is typed as Integer whatever its column type says.
                    If String.Equals(Field.ColumnName, "DocId", StringComparison.OrdinalIgnoreCase) Then
                        Column.Tag = GetType(Integer)
                    Else
                        Select Case Field.ColumnType
                            Case Enumerations.enumColumnType.BIT : Column.Tag = GetType(Boolean)
                            Case Enumerations.enumColumnType.DATO : Column.Tag = GetType(DateTime)
                            Case Enumerations.enumColumnType.MONEY : Column.Tag = GetType(Double)
                            Case Else : Column.Tag = GetType(String)
                        End Select
                    End If

                    If Field.ColumnType = Enumerations.enumColumnType.MONEY Then
                        Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    ' Fields are placed by SortOrder. A field whose SortOrder is already taken is
                    ' dropped: if two fields both have SortOrder 5, only the first one in the list
                    ' gets a column.
                    If Not SortedColumns.ContainsKey(Field.SortOrder) Then SortedColumns.Add(Field.SortOrder, Column)
                End If
            Next

            ' Add columns from accounting list
            Dim AccountingList = Session.ListProfiles.Item("Kontering")
            For Each c As Syveza.Entities.ListColumn In AccountingList.ListColumns
                If c.Visible Then
                    Dim Column As New DataGridViewTextBoxColumn
                    Column.Name = "Accounting_" & c.ColumnName
                    Column.HeaderText = Session.Translate.GetColumnText(AccountingList.Name, c.ColumnName, c.Caption)
                    Select Case c.ColumnDataType
                        Case Entities.ListColumnDataType.Boolean
                            Column.Tag = GetType(Boolean)
                        Case Entities.ListColumnDataType.DATE
                            Column.Tag = GetType(DateTime)
                        Case Entities.ListColumnDataType.Decimal
                            Column.Tag = GetType(Decimal)
                        Case Entities.ListColumnDataType.GUID
                            Column.Tag = GetType(Guid)
                        Case Entities.ListColumnDataType.Integer
                            Column.Tag = GetType(Integer)
                        Case Entities.ListColumnDataType.Long
                            Column.Tag = GetType(Long)
                        Case Else
                            Column.Tag = GetType(String)
                    End Select

                    If c.ColumnDataType = Entities.ListColumnDataType.Decimal Then
                        Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    ' Adding 1000000 to DisplayIndex puts the accounting columns after every field
                    ' column whose SortOrder is below that value; DisplayIndex 2 becomes key
                    ' 1000002. Here Add throws on a duplicate key. The outer Catch then reports
                    ' the error before any column has been added to the grid.
                    SortedColumns.Add(c.DisplayIndex + 1000000, Column)
                End If
            Next

            ' Add all columns to search grid control
            For Each Column As DataGridViewColumn In SortedColumns.Values
                ' Columns.Add returns the index of the new column, and that index is used to reach
                ' it. Accounting columns get a light grey background so they stand apart from the
                ' document's own fields.
                With DataGridView_Search.Columns(DataGridView_Search.Columns.Add(Column))
                    If Column.Name.StartsWith("Accounting_") Then .DefaultCellStyle.BackColor = Color.FromArgb(238, 238, 238)
                    .MinimumWidth = 50
                End With
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.InitializeSearch: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes captions in current language
    ''' </summary>
    Private Sub SetCaptions()
        ' Runs again on each onLanguageChanged, so any control text that must follow the language
        ' has to be set here.
        Try
            ToolStripButton_Mail.Text = Session.Translate.GetText("MAIL_DOCUMENTS_TOOLTIP")
            ToolStripButton_Print.Text = Session.Translate.GetText("PRINT_DOCUMENTS_TOOLTIP")
            ToolStripButton_Save.Text = Session.Translate.GetText("SAVE_DOCUMENTS_TOOLTIP")
            ToolStripButton_Merge.Text = Session.Translate.GetText("MERGE_DOCUMENTS_TOOLTIP")

            Label_Limit.Text = Session.Translate.GetText("LIMIT") & ":"
            Label_OCRSearch.Text = Session.Translate.GetText("OCR_SEARCH") & ":"
            Label_QuickSearch.Text = Session.Translate.GetText("QUICK_SEARCH") & ":"
            ToolTip.SetToolTip(Label_Limit, Session.Translate.GetText("LIMIT_TOOLTIP"))
            ToolTip.SetToolTip(Label_OCRSearch, Session.Translate.GetText("OCR_SEARCH_TOOLTIP"))
            ToolTip.SetToolTip(Label_QuickSearch, Session.Translate.GetText("QUICK_SEARCH_TOOLTIP"))

            ' The " (F5)" suffix is plain text added after the translated word.
            btnRefresh.Text = Session.Translate.GetText("REFRESH") & " (F5)"
            btnRefresh.ToolTipText = Session.Translate.GetText("REFRESH") & " (F5)"

            btnExcel.Text = Session.Translate.GetText("EXPORT_XLS")
            btnExcel.ToolTipText = Session.Translate.GetText("EXPORT_XLS")
            SaveAsToolStripMenuItem.Text = Session.Translate.GetText("EXPORT_XLS_SAVEAS")
            SaveAsToolStripMenuItem.ToolTipText = Session.Translate.GetText("EXPORT_XLS_SAVEAS")

            btnAssignOther.Text = Session.Translate.GetText("OTHER_USER")

            btnApprove.Text = Session.Translate.GetText("APPROVE")
            btnApprove.ToolTipText = Session.Translate.GetText("APPROVE")
            btnApproveAndPay.Text = Session.Translate.GetText("APPROVE_AND_PAY")
            btnApproveAndPay.ToolTipText = Session.Translate.GetText("APPROVE_AND_PAY")
            btnPayed.Text = Session.Translate.GetText("PAYED")
            btnPayed.ToolTipText = Session.Translate.GetText("PAYED")
            btnArchive.Text = Session.Translate.GetText("TO_ARCHIVE")
            btnArchive.ToolTipText = Session.Translate.GetText("TO_ARCHIVE")
            btnDecline.Text = Session.Translate.GetText("DECLINE")
            btnDecline.ToolTipText = Session.Translate.GetText("DECLINE")
            btnDelete.Text = Session.Translate.GetText("DELETE")
            btnDelete.ToolTipText = Session.Translate.GetText("DELETE")

            btnAssign.Text = Session.Translate.GetText("ASSIGN")

            ctxBtnProperties.Text = Session.Translate.GetText("PROPERTIES")
            ctxBtnRefresh.Text = Session.Translate.GetText("REFRESH")
            ctxBtnDecline.Text = Session.Translate.GetText("DECLINE")
            ctxBtnApprove.Text = Session.Translate.GetText("APPROVE")
            ctxBtnArchive.Text = Session.Translate.GetText("TO_ARCHIVE")
            ctxBtnPayed.Text = Session.Translate.GetText("PAYED")
            ctxBtnDelete.Text = Session.Translate.GetText("DELETE")

            btnAttain.Text = Session.Translate.GetText("ATTAIN_EXPORT")

            btnSortcolumns.Text = Session.Translate.GetText("ORDER_COLUMNS")

            btnStartFlow.Text = Session.Translate.GetText("STARTFLOW")
            btnStartPaymentFlow.Text = Session.Translate.GetText("STARTPAYMENTFLOW")
            btnRetryPayment.Text = Session.Translate.GetText("RETRYPAYMENT")
            btnCancelFlow.Text = Session.Translate.GetText("CANCELFLOW")
            btnCancelRelations.Text = Session.Translate.GetText("REMOVERELATIONS")
            btnRelate.Text = Session.Translate.GetText("CREATERELATION")

            btnMarkNone.Text = Session.Translate.GetText("NONE")
            btnMarkRed.Text = Session.Translate.GetText("RED")
            btnMarkYollow.Text = Session.Translate.GetText("YELLOW")
            btnMarkGreen.Text = Session.Translate.GetText("GREEN")
            btnMarks.Text = Session.Translate.GetText("MARK")

            btnFilterMarkBlank.Text = Session.Translate.GetText("NONE")
            btnFilterMarkRed.Text = Session.Translate.GetText("RED")
            btnFilterMarkYellow.Text = Session.Translate.GetText("YELLOW")
            btnFilterMarkGreen.Text = Session.Translate.GetText("GREEN")

            BtnClearFilter.Text = Session.Translate.GetText("CLEAR")
            BtnFilter.Text = Session.Translate.GetText("FILTER")

            btnFlowToUser.Text = Session.Translate.GetText("BATCHWEB_FORWARD")
            SaveColumnWidthToolStripMenuItem.Text = Session.Translate.GetText("COLUMNSWIDTH_SAVE")

            ' This resets the Notes caption without a count; onNoteCountChanged puts the count
            ' back on its next call.
            btnNotes.Text = Session.Translate.GetText("NOTES")
            btnImageList.Text = Session.Translate.GetText("OPEN_THUMBNAILS")

            btnMoveDocuments.Text = Session.Translate.GetText("MOVE_DOCUMENTS")
            btnMoveDocuments.ToolTipText = Session.Translate.GetText("MOVE_DOCUMENTS_TO_COMPANY")

            btnApproveInNovemberFirst.Text = Session.Translate.GetText("APPROVE")
            btnApproveInNovemberFirst.ToolTipText = Session.Translate.GetText("APPROVE_IN_NOVEMBERFIRST")

            ' Uses the same rule as CurrentFileChanged, so after a language switch the Match
            ' caption still fits the current row's document type. The button's visibility is not
            ' changed here.
            Dim MatchCaption As String = "MATCH"
            If Session.Invoices.CurrentRow IsNot Nothing AndAlso Session.Invoices.CurrentRow("DocumentType") = DocumentTypes.SalesOrder Then MatchCaption = "SALESORDER"
            btnMatch.Text = Session.Translate.GetText(MatchCaption)
            btnMatch.ToolTipText = Session.Translate.GetText(MatchCaption)
            btnRequisitionView.Text = Session.Translate.GetText("REQUISITION")
            btnRequisitionView.ToolTipText = Session.Translate.GetText("REQUISITION")
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies filter to list from filter manager component
    ''' </summary>
    ''' <param name="Filter">A filter string</param>
    Private Sub onApplyFilter(Filter As String)
        ' Filter takes one of two forms. "##" followed by query text is used as the query
        ' directly. Otherwise it is a comma-separated list of Name=Value pairs: these are written
        ' into a new row of the search grid and joined with AND. Example: "Field_A=1,Field_B=x"
        ' sets two cells and gives "Field_A = 1 AND Field_B = x".
        Dim q As String = String.Empty
        Try
            If Not Filter.StartsWith("##") Then
                Dim i As Integer = DataGridView_Search.Rows.Add()
                With DataGridView_Search.Rows(i)
                    ' Each piece must have the form Name=Value, and Name must be an existing
                    ' search grid column. A piece without "=" makes kv(1) out of range, which ends
                    ' in the Catch and is reported, with no search run.
                    For Each [each] In Filter.Split(New Char() {","c})
                        Dim kv() As String = [each].Split(New Char() {"="c})
                        .Cells(kv(0)).Value = CStr(kv(1))
                        ' The current cell moves to each cell as it is set, so the cell of the
                        ' last pair is left current.
                        DataGridView_Search.CurrentCell = .Cells(kv(0))

                        ' Create query
                        If q = "" Then q = kv(0) & " = " & kv(1) Else q &= " AND " & kv(0) & " = " & kv(1)
                    Next
                End With
                ' Grid filters switch advanced search on and fast filters switch it off.
                ' showNewSearchButtons then fits the buttons to that mode before Search runs with
                ' the query built above.
                CheckBox_AdvancedSearch.Checked = True
            Else ' The ## Is used when list must be filtered on fast filters
                q = Filter.Replace("##", "")
                CheckBox_AdvancedSearch.Checked = False
            End If
            showNewSearchButtons(CheckBox_AdvancedSearch.Checked)
            Search(q, False)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.onApplyFilter():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Guid.Empty for any text the Guid constructor rejects, including Nothing or a blank
    ''' configuration value, instead of throwing.
    ''' </summary>
    Private Function StringToGuid(Value As String) As Guid
        Try
            Return New Guid(Value)
        Catch ex As Exception
            Return Guid.Empty
        End Try
    End Function

    ''' <summary>
    ''' Shows action buttons that are allowed for current user on selected menu item
    ''' </summary>
    Private Sub ShowButtons()
        ' Needs _CurrentMenuItem to be set, which TreeMenuClick does. If it is Nothing, the first
        ' Permissions access throws and is reported, and the strip stays visible and enabled. Each
        ' action button follows the Execute flag of its own permission on the menu item.
        Try
            ToolStrip1.Visible = True
            ToolStrip1.Enabled = True

            ' Show or hide approve and payment control
            btnApproveAndPay.Visible = _CurrentMenuItem.Permissions("ACCEPT_AND_PAY").Execute
            ' Hide button if current user is not a member of payment users group
            If btnApproveAndPay.Available Then
                ' Approve and pay stays visible only if three things hold: the ACCEPT_AND_PAY
                ' permission, membership of the group named by NovemberFirst_PaymentGroup, and
                ' being a user of the payment flow profile. Failing any one of them hides the
                ' button.
                Dim PaymentGroup As Guid = StringToGuid(Session.Configuration.GetKeyValue("NovemberFirst_PaymentGroup"))
                If Not Session.ApiClient.UserIsMemberOfGroup(PaymentGroup) Then
                    btnApproveAndPay.Visible = False
                Else
                    Dim PaymentFlow As StepflowProfile = Session.Flow.GetPaymentFlowProfile()
                    Dim CurrentSfUser As StepFlowProfileUser = (From su In PaymentFlow.Users Where su.User.Id = Session.Users.CurrentUser.Id).FirstOrDefault()
                    If CurrentSfUser Is Nothing Then btnApproveAndPay.Visible = False
                End If
            End If

            btnDecline.Visible = _CurrentMenuItem.Permissions("DECLINE").Execute
            ctxBtnDecline.Visible = _CurrentMenuItem.Permissions("DECLINE").Execute
            btnApprove.Visible = _CurrentMenuItem.Permissions("ACCEPT").Execute    ' Button is hidden if user has no permission
            ctxBtnApprove.Visible = _CurrentMenuItem.Permissions("ACCEPT").Execute
            ToolStripSeparator1.Visible = _CurrentMenuItem.Permissions("ASSIGN").Execute
            btnAssign.Visible = _CurrentMenuItem.Permissions("ASSIGN").Execute   ' Button is hidden if user has no permission
            btnFlowToUser.Visible = _CurrentMenuItem.Permissions("FORWARD_DOCUMENT").Execute

            btnPayed.Visible = _CurrentMenuItem.Permissions("PAID").Execute
            ctxBtnPayed.Visible = _CurrentMenuItem.Permissions("PAID").Execute
            ToolStripButton_Merge.Visible = _CurrentMenuItem.Permissions("MERGE_DOCUMENTS").Execute
            btnArchive.Visible = _CurrentMenuItem.Permissions("ARCHIVE").Execute
            ctxBtnArchive.Visible = _CurrentMenuItem.Permissions("ARCHIVE").Execute
            btnDelete.Visible = _CurrentMenuItem.Permissions("DELETE").Execute
            ' The thumbnails button follows the Delete button's visibility and also needs
            ' SHOW_OPEN_THUMBNAILS set to "1".
            btnImageList.Visible = btnDelete.Visible And (Session.Configuration.GetKeyValue("SHOW_OPEN_THUMBNAILS") = "1")
            ctxBtnDelete.Visible = _CurrentMenuItem.Permissions("DELETE").Execute
            btnAttain.Visible = _CurrentMenuItem.Permissions("ERPEXPORT").Execute
            btnStartFlow.Visible = _CurrentMenuItem.Permissions("STARTFLOW").Execute
            btnStartPaymentFlow.Visible = _CurrentMenuItem.Permissions("STARTPAYMENTFLOW").Execute
            btnRetryPayment.Visible = _CurrentMenuItem.Permissions("RETRYPAYMENT").Execute
            btnCancelFlow.Visible = _CurrentMenuItem.Permissions("CANCELFLOW").Execute
            ' Moving documents needs three things: the configuration key, the menu item permission
            ' and the global button permission. And does not short-circuit, so all three are
            ' evaluated every time.
            btnMoveDocuments.Visible = Session.Configuration.GetKeyValue("INTERCOMPANY_MOVEDOCUMENTS") = "1" And _CurrentMenuItem.Permissions("INTERCOMPANY_MOVEDOCUMENTS").Execute And Session.AccessControl.Permissions.GetPermission("INTERCOMPANY_MOVEDOCUMENTSBUTTON").Execute
            btnApproveInNovemberFirst.Visible = (_CurrentMenuItem.Permissions("APPROVE_NOVEMBERFIRST").Execute = "1")
            btnRequisitionView.Visible = (_CurrentMenuItem.Permissions("REQUISITIONVIEWER").Execute = "1")

            ' The Match button's final visibility comes from CurrentFileChanged, which checks the
            ' current row's document type.
            btnMatch.Visible = False ' will get updated correctly later
            SetReadonlyButtons()
            ToolStrip1.PerformLayout() ' Mono leaves a button that came back from the overflow at its place there; a second layout puts it on the strip
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.ShowButtons():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters data list to show only documents marked with specified color by current user
    ''' </summary>
    ''' <param name="Color">Color to filter on</param>
    Private Sub FilterOnMarks(Color As ItemMarkColor)
        ' Blank matches items the current user has not marked. Any other color matches the Mark
        ' stored as the enum's integer value. Only the current user's marks count, so other users'
        ' marks never change the result. The subquery refers to SubItem, the row alias in the
        ' query that Search runs.
        Try
            If Color = ItemMarkColor.Blank Then
                Search("NOT EXISTS (SELECT 1 FROM ItemMarks WHERE ItemId = SubItem.Id AND UserId = '" & Session.Users.CurrentUser.Id.ToString & "')", False)
            Else
                Search("EXISTS (SELECT 1 FROM ItemMarks WHERE ItemId = SubItem.Id AND UserId = '" & Session.Users.CurrentUser.Id.ToString & "' AND Mark = '" & CInt(Color) & "')", False)
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.FilterOnMarks():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This event is raised when current tree menu item is changed
    ''' </summary>
    ''' <param name="Item"></param>
    Private Sub TreeMenuClick(Item As TreeMenuItem)
        ' Clears the item's FilterQuery, makes it the current menu item, and loads that item's
        ' stored document limit.
        Try
            Item.FilterQuery = ""

            ' Set current menu item
            _CurrentMenuItem = Item
            Dim limit As Integer
            ' The setting key holds the menu item Id in "N" format (32 hex digits, no hyphens) in
            ' upper case, and defaults to "100". If the stored value is not a number, the limit
            ' control and docList.MaxListCount are left as they were.
            If Integer.TryParse(Session.UserSettings.GetSetting("DOCUMENT_LIMIT_" & _CurrentMenuItem.Id.ToString("N").ToUpperInvariant, "100").Value, limit) Then
                ' Tag is 0 only while Value is assigned here and is set back to 1 right after.
                NumericUpDown_Limit.Tag = 0
                ' The value is clamped because assigning a NumericUpDown value outside
                ' Minimum..Maximum throws. Example: a stored 5000 with Maximum 1000 gives 1000.
                NumericUpDown_Limit.Value = Math.Max(NumericUpDown_Limit.Minimum, Math.Min(limit, NumericUpDown_Limit.Maximum))
                NumericUpDown_Limit.Tag = 1
                ' docList.MaxListCount takes the clamped value, not the raw setting.
                docList.MaxListCount = NumericUpDown_Limit.Value
            End If
            btnAssignMe.Text = Session.Users.CurrentUser.UserInfo.Name
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.TreeMenuClick: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unless _IgnoreDisplayNoDocument is set, resets the Notes caption and hides the
    ''' document-bound buttons and the whole tool strip. ShowButtons makes the strip visible again.
    ''' </summary>
    Private Sub DisplayNoDocument()
        Try
            If _IgnoreDisplayNoDocument Then Exit Sub

            btnNotes.Text = Session.Translate.GetText("NOTES")
            btnImageList.Visible = False
            btnStartFlow.Visible = False
            btnStartPaymentFlow.Visible = False
            btnRetryPayment.Visible = False
            btnDelete.Visible = False
            ToolStrip1.Visible = False
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.DisplayNoDocument():" & ex.Message, ex)
        End Try
    End Sub

End Class
