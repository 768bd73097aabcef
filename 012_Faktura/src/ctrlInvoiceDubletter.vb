' Shows duplicate invoices in a list view, grouped by creditor and invoice number, previews the
' selected one in the ctDoc viewer, and lets the user mark one as deleted. Initialize loads the
' extra column definitions into _headers, adds captions and columns from them, then fills the list
' through UpdateDubletter. _headers must be loaded before any fill, because checkDubletter reads
' one cell per header row. The Guid overload first stores _DocId, so the fill pulls only that
' invoice's duplicates, puts it first and preselects it. A deletion refreshes the list and sets
' ReloadList for the host, while Close only raises onOk.
Imports Syveza
Imports Syveza.Entities
Imports System.Windows.Forms.ListView
Imports Syveza.BFOnline.Controls

Public Class ctrlInvoiceDubletter
    ''' <summary>
    ''' Releases the viewer's cached data when the control is disposed.
    ''' </summary>
    Private Sub ctrlInvoiceDubletter_Disposed(ByVal Sender As Object, ByVal Argument As System.EventArgs) Handles Me.Disposed
        ctDoc.ClearCache()
    End Sub

    ''' <summary>
    ''' Raised only by the Close button; the host decides what closing means.
    ''' </summary>
    Public Event onOk()
    ''' <summary>
    ''' Set to True after a deletion whose flow calls succeeded, and never reset here, so the host
    ''' can tell whether its own list needs reloading.
    ''' </summary>
    Private _ReloadList As Boolean = False
    ''' <summary>
    ''' Guid.Empty means no document was chosen, so the full duplicate list is shown.
    ''' </summary>
    Private _DocId As Guid = Guid.Empty
    ''' <summary>
    ''' One row per extra column; the first cell of each row names both the result column to read
    ''' and the caption key.
    ''' </summary>
    Private _headers As DataTable

#Region "Inizializations"
    ''' <summary>
    ''' Default initalization, no chosen documents
    ''' </summary>
    Public Sub Initialize()
        Dim db As New Entities.Database(SharedSession.Session)
        _headers = db.ExecuteSp("p_GetDubParamsAsHeaders").Tables(0)

        SetCaptions(_headers)
        UpdateDubletter()
        ctDoc.Initialize(Guid.NewGuid)
    End Sub

    ''' <summary>
    ''' Initalization with selected document
    ''' </summary>
    Public Sub Initialize(ByVal ShowDocument As Guid)
        _DocId = ShowDocument
        Initialize()
    End Sub
#End Region

#Region "Duplicate detection methods"
    ''' <summary>
    ''' Updates list of duplicates after initalization or changes
    ''' </summary>
    Private Sub UpdateDubletter()
        Try
            lw.Items.Clear()
            ctDoc.ClearDocument()
            ' The full list is fetched even when a document is chosen; a Nothing result ends the
            ' refresh and leaves the list and viewer empty.
            Dim dt As DataSet = SharedSession.Session.Invoices.ExecuteSp("p_GetInvoiceDubletterV2")

            If dt Is Nothing Then Exit Sub

            If _DocId <> Guid.Empty Then
                Dim db As New Entities.Database(SharedSession.Session)
                Dim parameters(0) As SqlClient.SqlParameter
                parameters(0) = New SqlClient.SqlParameter
                parameters(0).DbType = DbType.Guid
                parameters(0).ParameterName = "@Id"
                parameters(0).Value = _DocId

                Dim dd As DataTable = db.ExecuteSp("p_GetDubsForSpecInvoice", parameters).Tables(0)

                ' Moves the chosen row to the top by swapping it with row 0 through NewRow copies.
                ' For rows A, B, C with C chosen at i = 2: a copy of A takes C's place (A, B, A'),
                ' row 0 is removed (B, A'), and C's copy goes in front (C', B, A').
                For i = 0 To (dd.Rows.Count - 1)
                    If dd.Rows(i)("id").ToString.Equals(_DocId.ToString) Then
                        Dim r As DataRow = dd.NewRow
                        r.ItemArray = dd.Rows(i).ItemArray()
                        Dim r0 As DataRow = dd.NewRow
                        r0.ItemArray = dd.Rows(0).ItemArray()
                        dd.Rows.Remove(dd.Rows(i))
                        dd.Rows.InsertAt(r0, i)
                        dd.Rows.Remove(dd.Rows(0))
                        dd.Rows.InsertAt(r, 0)
                        Exit For
                    End If
                Next

                ' An empty result leaves the list empty.
                If dd.Rows.Count > 0 Then checkDubletter(dd.Rows)
            Else
                checkDubletter(dt.Tables(0).Rows)
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlInvoiceDubletter.UpdateDubletter():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub checkDubletter(ByVal rows As DataRowCollection)
        Dim db As New Entities.Database(SharedSession.Session)

        For Each r As DataRow In rows
            ' Deleted rows are skipped, so a document deleted through DeleteDoc drops out on the
            ' next refresh even if the procedure still returns it.
            If CInt(r("flowstatus")) <> FlowStatus.Deleted Then
                ' Pipes inside each part are doubled before the parts are joined with a single
                ' pipe; rows with the same creditor number and invoice number share one group.
                Dim groupKey = r.Item("kreditorno").ToString.Replace("|", "||") & "|" & r.Item("invoiceno").ToString.Replace("|", "||")

                ' The keyed lookup returns Nothing for an unknown key, so the first row of each
                ' pair creates the group with a readable header.
                Dim g As ListViewGroup = lw.Groups.Item(groupKey)
                If g Is Nothing Then
                    g = lw.Groups.Add(groupKey, r.Item("kreditor").ToString & " (" & r.Item("kreditorno").ToString & ") - " & r.Item("invoiceno").ToString)
                End If

                ' Sub-item order must match column order: ID, created, flow status, owner, then
                ' one value per header row in the same order SetCaptions used when adding columns.
                Dim li As ListViewItem = lw.Items.Add(r.Item("docid").ToString)
                li.SubItems.Add(CDate(r.Item("created")).ToShortDateString)
                li.SubItems.Add(r.Item("flowstatusname").ToString)
                li.SubItems.Add(r.Item("owner").ToString)

                For Each header As DataRow In _headers.Rows
                    li.SubItems.Add(r.Item(header.Item(0).ToString).ToString)
                Next

                li.Group = g
                ' The row id kept in Tag is what the selection and delete handlers cast back to a
                ' Guid.
                li.Tag = r.Item("id")

                ' Preselecting the chosen document lets the selection handler show it in the
                ' viewer.
                If r.Item("id") = _DocId Then
                    li.Selected = True
                End If
            End If
        Next
    End Sub

    Private Sub SetCaptions(ByVal headers As DataTable)
        btnOk.Text = SharedSession.Session.Translate.GetText("CLOSE")
        colDocid.Text = SharedSession.Session.Translate.GetText("ID")
        colCreated.Text = SharedSession.Session.Translate.GetText("CREATED")
        ColFlowStatus.Text = SharedSession.Session.Translate.GetText("FLOWSTATUS")
        ColOwner.Text = SharedSession.Session.Translate.GetText("OWNER")
        ' Columns are appended, not replaced; the header name serves both as the caption key and
        ' as the fallback text.
        For Each header As DataRow In headers.Rows
            lw.Columns.Add(SharedSession.Session.Translate.GetColumnText("STANDARD", header.Item(0).ToString, header.Item(0).ToString))
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        RaiseEvent onOk()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        UpdateDubletter()
    End Sub

    Private Sub lw_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lw.SelectedIndexChanged
        ' With nothing selected the viewer is cleared; with several selected, only the first is
        ' shown.
        If lw.SelectedItems.Count < 1 Then
            ctDoc.ClearDocument()
            Exit Sub
        End If

        Dim l As Guid = CType(lw.SelectedItems.Item(0).Tag, Guid)
        ctDoc.ShowDocument(l)
    End Sub

#End Region

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lw.SelectedItems.Count = 0 Then Exit Sub
        Try
            Dim DocId As Guid = CType(lw.SelectedItems.Item(0).Tag, Guid)
            ' Index 4 is the first column built from _headers, so its text must be a whole number;
            ' otherwise CInt throws, and the error is reported without anything being deleted.
            Dim docType As Integer = CInt(lw.SelectedItems(0).SubItems(4).Text)

            DeleteDoc(DocId, docType)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlInvoiceDubletter.btnDelete_Click():" & ex.Message, ex)
        End Try
    End Sub

    Public ReadOnly Property ReloadList() As Boolean
        Get
            Return _ReloadList
        End Get
    End Property

#Region "Delete document"
    Private Sub DeleteDoc(ByVal Id As Guid, ByVal docType As Integer)
        Try
            ' Any answer but Yes cancels before any change is made.
            If MessageBox.Show(SharedSession.Session.Translate.GetText("CONFIRM_DELETE"), _
                               SharedSession.Session.Translate.GetText("DELETE"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' Lægger notat op på faktura ved slet
            Dim Notat As String = ""
            ' When the setting is "1", a note dialog is shown, and cancelling it also stops the
            ' deletion. The trimmed text becomes the history note and, when it isn't empty, a
            ' document note.
            If SharedSession.Session.Configuration.GetKeyValue("DelteNote") = "1" Then
                Using frm As New Syveza.BFOnline.Controls.DocumentList.frmNote()
                    frm.Initialize(SharedSession.Session.Translate.GetText("DELETE_ADD_NOTE"), _
                                   SharedSession.Session.Translate.GetText("DELETE_ADD_NOTE_MSG"), 5)
                    If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    Notat = frm.NoteText.Trim
                End Using
            End If

            SharedSession.Session.Flow.ClearOwners(Id) ' Ejerrne skal væk
            SharedSession.Session.Flow.SetItemFlowStatus(Id, FlowStatus.Deleted, False) ' Dokumentets status slettet
            SharedSession.Session.Flow.AddHistoryEvent(Id, HistoryEvent.ItemDeleted, Notat)

            ' Only invoices have their match reset, and only when a match integration exists.
            If docType = DocumentType.Invoice Then
                If SharedSession.Session.ApiClient.HasMatchIntegration Then
                    SharedSession.Session.ApiClient.ResetInvoiceMatch(Id)
                End If
            End If

            If Notat <> "" Then
                SharedSession.Session.Notes.Addnote(Id, Notat)
            End If

            ' Update list
            UpdateDubletter()
            ' Reached only when the flow calls above did not throw, because UpdateDubletter
            ' reports its own errors.
            _ReloadList = True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.DeleteDoc():" & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
