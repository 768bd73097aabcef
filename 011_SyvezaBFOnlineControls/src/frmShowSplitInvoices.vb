' Shows split invoices in a list view, grouped under the parent invoice each came from. The
' constructor fetches all split rows into _ds. LoadSplitInvoices groups them into the invoices
' dictionary, keyed by the parent row. PopulateList then builds one ListViewGroup per parent, with
' one item per child row, so grouping must finish before it runs.
Imports Syveza.BFOnline.Library

Public Class frmShowSplitInvoices
    Private _ds As DataSet
    ''' <summary>
    ''' Maps each parent invoice row to its child split rows; LoadSplitInvoices fills it and
    ''' PopulateList reads it.
    ''' </summary>
    Private invoices As Dictionary(Of DataRow, List(Of DataRow)) = New Dictionary(Of DataRow, List(Of DataRow))
    Public Sub New()
        InitializeComponent()
        _ds = SharedSession.Session.Invoices.GetAllSplitInvoices
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = SharedSession.Session.Translate.GetText("SPLIT_INVOICE")
        LoadSplitInvoices()
        PopulateList()
        translate()
        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub translate()
        colDocid.Text = SharedSession.Session.Translate.GetText("ID")
        colAmount.Text = SharedSession.Session.Translate.GetText("AMOUNT")
        ColFlowStatus.Text = SharedSession.Session.Translate.GetText("FLOWSTATUS")
        ColOwner.Text = SharedSession.Session.Translate.GetText("OWNER")
        colInvoiceNo.Text = SharedSession.Session.Translate.GetText("INVOICENO")
    End Sub

    Private Sub PopulateList()
        ' Grouping is retried when nothing was grouped, but the query itself runs again only if
        ' _ds is still Nothing.
        If invoices.Count < 1 Then LoadSplitInvoices()
        For Each boundInvoicePair As KeyValuePair(Of DataRow, List(Of DataRow)) In invoices
            ' The group key is column 0 of the parent row, and the header joins its columns 4, 8,
            ' the first ten characters of column 21, and 5.
            Dim listGroup As ListViewGroup = SplitInvoicesList.Groups.Add(boundInvoicePair.Key.ItemArray(0).ToString, boundInvoicePair.Key.ItemArray(4) & " - " & boundInvoicePair.Key.ItemArray(8) & " - " & boundInvoicePair.Key.ItemArray(21).ToString.Substring(0, 10) & " - " & boundInvoicePair.Key.ItemArray(5))
            For Each invoiceRow As DataRow In boundInvoicePair.Value
                Dim owner As String
                ' Owners are looked up once per child row, by its column 5, and column 1 of the
                ' first owner row is shown, or an empty string when there is none.
                Dim owners As DataSet = SharedSession.Session.Flow.GetItemOwners(invoiceRow.ItemArray(5))
                owner = ""
                If owners.Tables(0).Rows.Count > 0 Then
                    owner = owners.Tables(0).Rows(0).ItemArray(1)
                End If
                Dim listItem As New ListViewItem(New String() {invoiceRow.ItemArray(0), invoiceRow.ItemArray(1), owner, invoiceRow.ItemArray(2), _
                                                               SharedSession.Session.Translate.GetText("FLOWSTATUS_CHART")})
                listItem.Group = listGroup
                SplitInvoicesList.Items.Add(listItem)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Walks table 0 in row order and groups consecutive rows sharing the parent id in column 4, so
    ''' one parent's rows must be adjacent. A run is stored when the id changes and again at the
    ''' last row. For example, ids A, A, B store A→[r1, r2] at the third row, then B→[r3] because
    ''' that row is also the last. Runs whose parent lookup returns Nothing are dropped.
    ''' </summary>
    Private Sub LoadSplitInvoices()

        If _ds Is Nothing Then _ds = SharedSession.Session.Invoices.GetAllSplitInvoices
        If Not (_ds Is Nothing) Then
            If _ds.Tables.Count > 0 Then
                If _ds.Tables(0).Rows.Count > 0 Then
                    Dim parentInvoiceIdAsObject As Object = _ds.Tables(0).Rows(0).ItemArray(4)
                    If Not (parentInvoiceIdAsObject Is Nothing) Then
                        Dim parentInvoiceId As Guid = parentInvoiceIdAsObject
                        ' Any exception ends grouping silently, and the groups stored so far are
                        ' kept.
                        Try
                            Dim parentInvoice As DataRow = Nothing
                            If parentInvoiceId <> Guid.Empty Then
                                parentInvoice = SharedSession.Session.Invoices.GetItemRowById(parentInvoiceId)
                            End If
                            Dim invoices As List(Of DataRow) = New List(Of DataRow)
                            Dim i As Integer = 1
                            ' If the first row's parent is not found, no rows are grouped at all.
                            If Not (parentInvoice Is Nothing) Then
                                For Each invoice As DataRow In _ds.Tables(0).Rows
                                    If parentInvoiceId.Equals(invoice.ItemArray(4)) Then
                                        invoices.Add(invoice)
                                        If i = _ds.Tables(0).Rows.Count AndAlso Not (parentInvoice Is Nothing) Then
                                            Me.invoices.Add(parentInvoice, invoices)
                                        End If
                                    Else
                                        If Not (parentInvoice Is Nothing) Then
                                            Me.invoices.Add(parentInvoice, invoices)
                                        End If
                                        ' A fresh list is needed because the dictionary now holds
                                        ' the previous one.
                                        invoices = New List(Of DataRow)
                                        parentInvoiceId = invoice.ItemArray(4)
                                        parentInvoice = Nothing
                                        If parentInvoiceId <> Guid.Empty Then
                                            parentInvoice = SharedSession.Session.Invoices.GetItemRowById(parentInvoiceId)
                                        End If
                                        invoices.Add(invoice)
                                        If i = _ds.Tables(0).Rows.Count AndAlso Not (parentInvoice Is Nothing) Then
                                            Me.invoices.Add(parentInvoice, invoices)
                                        End If
                                    End If
                                    i = i + 1
                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        End If
    End Sub

End Class
