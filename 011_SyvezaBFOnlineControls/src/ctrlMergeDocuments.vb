' A user control that lists invoice documents from a saved menu query, lets the user search them
' and preview one, and asks the API to merge the attachment documents in SelectedAttachments into
' the single chosen document. SelectedAttachments must be set before initialize is called, because
' loadDocuments checks every row against it. The query comes from the tree menu item whose Action
' is "ALL", and if no such item exists, the list stays empty. The host learns the result only
' through the onOk and onCancel events.
Imports DevExpress.XtraEditors

Public Class ctrlMergeDocuments
    Private _ds As DataSet = Nothing
    Private _menuItem As Syveza.Entities.TreeMenuItem = Nothing
    ''' <summary>
    ''' Ids of the documents to be merged. They are also left out of the list, so a document cannot
    ''' be chosen as its own merge target.
    ''' </summary>
    Public SelectedAttachments As List(Of Guid)

    Public Event onOk()
    Public Event onCancel()

    Sub initialize()
        SetCaptions()
        Dim MenuItems = SharedSession.Session.TreeMenuItems.AsCollection(True)
        ' _menuItem stays Nothing when no menu item has Action "ALL", which turns loadDocuments
        ' into a no-op.
        _menuItem = (From MenuTree In MenuItems Where MenuTree.Action = "ALL").FirstOrDefault()

        loadDocuments(txtDocumentFilter.Text)

        ' Preselects the first row and points the preview control at its id.
        If lw.Items.Count > 0 Then
            lw.Items(0).Selected = True
            ctDoc.Initialize(lw.Items(0).Tag)
        End If
    End Sub

    Private Sub loadDocuments(Filter As String)
        If _menuItem IsNot Nothing Then
            lw.Items.Clear()

            ' Doubles single quotes so the search term stays inside the SQL literal. For example,
            ' O'Neil becomes O''Neil, which gives LIKE '%O''Neil%'.
            Dim SafeFilter As String = If(Filter, "").Replace("'", "''")
            Dim Query = String.Format("WHERE Kreditor LIKE '%{0}%' OR InvoiceNo LIKE '%{0}%' OR docid LIKE '%{0}%'", SafeFilter)
            ' The saved query already filters, so the search terms are joined with AND and kept in
            ' parentheses to stop the ORs widening its own conditions. They are joined to the query
            ' without its ORDER BY, which would otherwise come before them.
            If _menuItem.QueryNoOrder.ToUpper.Contains("WHERE") Then Query = String.Format("AND (Kreditor LIKE '%{0}%' OR InvoiceNo LIKE '%{0}%' OR docid LIKE '%{0}%' OR KreditorNo LIKE '%{0}%')", SafeFilter)

            Dim FullQuery As String = _menuItem.Query
            ' In VB, comparing a string with Nothing treats Nothing as "", so an empty filter
            ' keeps the full saved query along with its own ordering.
            If Filter <> Nothing AndAlso Filter <> "" Then FullQuery = String.Format("{0} {1}", _menuItem.QueryNoOrder, Query)
            ' Newest first, unless the query's text contains ORDER BY anywhere (the saved query without a
            ' filter keeps its own).
            If Not FullQuery.ToUpper.Contains("ORDER BY") Then FullQuery = String.Format("{0} {1}", FullQuery, "ORDER BY Created DESC")
            _ds = SharedSession.Session.Invoices.GetListByQuery(FullQuery)

            ' A missing DataSet, an empty table set or zero rows all leave the list cleared.
            If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 AndAlso _ds.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In _ds.Tables(0).Rows
                    If Not SelectedAttachments.Contains(row("id")) Then
                        Dim lwi As ListViewItem = lw.Items.Add(row("docid").ToString)
                        lwi.SubItems.Add(CDate(row("created")).ToShortDateString)
                        lwi.SubItems.Add(row("KreditorNo").ToString)
                        lwi.SubItems.Add(row("Kreditor").ToString)
                        lwi.SubItems.Add(row("InvoiceNo").ToString)
                        lwi.SubItems.Add(row("InvoiceDate").ToString)
                        lwi.SubItems.Add(row("belob").ToString)
                        lwi.SubItems.Add(row("IsCreditNote").ToString)
                        ' The Tag holds the document's Guid, which is later used for previewing
                        ' and as the merge target.
                        lwi.Tag = CType(row("id"), Guid)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub SetCaptions()
        btnOk.Text = SharedSession.Session.Translate.GetText("MERGE")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")

        colDocid.Text = SharedSession.Session.Translate.GetText("ID")
        colCreated.Text = SharedSession.Session.Translate.GetText("CREATED")
        colCreditorNo.Text = SharedSession.Session.Translate.GetText("CRED_NO")
        colCreditor.Text = SharedSession.Session.Translate.GetText("CREDITOR")
        colAmount.Text = SharedSession.Session.Translate.GetText("AMOUNT")
        colCreditNote.Text = SharedSession.Session.Translate.GetText("CREDIT_NOTE")
        colInvoiceDate.Text = SharedSession.Session.Translate.GetText("FAKTURA_DATO")
        colInvoiceNo.Text = SharedSession.Session.Translate.GetText("INVOICENO")
        txtDocumentFilter.Properties.NullValuePrompt = SharedSession.Session.Translate.GetText("SEARCH_DOCUMENTS")
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' The merge is attempted only when exactly one row is selected.
        If lw.SelectedItems.Count > 0 AndAlso lw.SelectedItems.Count < 2 Then
            Dim selitem = lw.SelectedItems(0)
            If Not selitem Is Nothing Then
                Dim merged = SharedSession.Session.ApiClient.MergeDocuments(selitem.Tag, SelectedAttachments)

                If merged = True Then
                    MessageBox.Show(SharedSession.Session.Translate.GetText("DOCUMENT_SUCCESFULLY_MERGED"))

                    'Visar ikke det samlede dokument. 
                    RaiseEvent onOk()
                Else
                    MessageBox.Show(SharedSession.Session.Translate.GetText("SOMETHING_WENT_WRONG"))
                End If
            End If
        End If

        ' This line is reached on every path, so the host receives onOk even when no single row
        ' was selected or the merge failed.
        RaiseEvent onOk()
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        ' Clearing the selection also clears the preview.
        If lw.SelectedItems.Count < 1 Then
            ctDoc.ClearDocument()
        Else
            Dim invoiceId As Guid = lw.SelectedItems(0).Tag
            ctDoc.ShowDocument(invoiceId)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub txtDocumentFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDocumentFilter.KeyDown
        ' Searching runs only on Enter. An empty box reloads the unfiltered saved query.
        If e.KeyCode = Keys.Enter Then loadDocuments(txtDocumentFilter.Text)
    End Sub
End Class
