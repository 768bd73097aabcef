Imports System.IO
Imports Syveza.Entities
Imports Infragistics.Win.UltraWinGrid.ExcelExport

''' <summary>
''' The list's actions on the selected documents (approve, decline, assign, delete, archive, mark
''' paid, marks, properties, Excel export, refresh) and the handlers of its own events. The work is
''' done by 004's Flow and Invoices services; the list is refreshed or the rows hidden afterwards.
''' </summary>
Partial Public Class ctrlDataList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The advanced search grid as one filter: the filled cells of a row must all match (AND) and
    ''' any row may match (OR). An accounting column matches when one of the document's accounting
    ''' lines does.
    ''' </summary>
    Private Function Parse() As String
        Dim rows As New List(Of String)
        For Each row As DataGridViewRow In DataGridView_Search.Rows
            Dim conditions As New List(Of String)
            For Each cell As DataGridViewCell In row.Cells
                Dim value As String = Convert.ToString(cell.Value).Trim()
                If value = "" Then Continue For
                Dim column As DataGridViewColumn = DataGridView_Search.Columns(cell.ColumnIndex)
                If column.Name.StartsWith("Accounting_") Then
                    Dim condition As String = Parse("Accounting.[" & column.Name.Substring(11) & "]", value, column.Tag)
                    If condition <> "" Then conditions.Add("EXISTS (SELECT 1 FROM Accounting WHERE Accounting.ItemId = SubItem.Id AND " & condition & ")")
                Else
                    Dim condition As String = Parse("[" & column.Name.Substring(6) & "]", value, column.Tag)
                    If condition <> "" Then conditions.Add(condition)
                End If
            Next
            If conditions.Count > 0 Then rows.Add(String.Join(" AND ", conditions))
        Next
        Return String.Join(") OR (", rows)
    End Function

    Private Sub RefreshDatagridView()
        docList.RefreshGrid()
    End Sub

    Private Function GetSelectedRows() As List(Of Guid)
        Return docList.GetSelectedRows()
    End Function

    ''' <summary>
    ''' A read-only user (READONLY permission) gets none of the buttons that change a document.
    ''' </summary>
    Private Sub SetReadonlyButtons()
        If Not _ReadonlyUser Then Exit Sub
        For Each item As ToolStripItem In {btnApprove, btnApproveAndPay, btnDecline, btnAssign, btnPayed, btnArchive, btnDelete, btnAttain,
                                           btnStartFlow, btnStartPaymentFlow, btnRetryPayment, btnCancelFlow, btnFlowToUser, btnReassign,
                                           btnMoveDocuments, btnApproveInNovemberFirst, ToolStripButton_Merge, btnRelate, btnCancelRelations,
                                           ctxBtnApprove, ctxBtnDecline, ctxBtnPayed, ctxBtnArchive, ctxBtnDelete}
            item.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Gives the current user's mark to every selected document.
    ''' </summary>
    Private Sub SetMarks(Color As ItemMarkColor)
        Try
            For Each id As Guid In GetSelectedRows()
                Session.Invoices.SetItemMark(id, Color)
            Next
            RefreshDatagridView()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.SetMarks():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Invoices.ChangeRow (next or previous document): the list moves its active row itself; the
    ''' lock of the document it comes to is read once the list has settled.
    ''' </summary>
    Private Sub onChangeRow(NextDocument As Boolean)
        docList_SelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Applies the selected rows' changes to the flow one document at a time and hides the rows,
    ''' which leave the current folder; the folder counts are read again.
    ''' </summary>
    Private Sub ForSelectedDocuments(Action As Action(Of Guid))
        If Not Session.Invoices.OnEnsureEverythingIsSaved(False) Then Exit Sub
        Dim ids As List(Of Guid) = GetSelectedRows()
        If ids.Count = 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        Try
            For Each id As Guid In ids
                Action(id)
            Next
        Finally
            Cursor = Cursors.Default
        End Try
        docList.HideSelectedDocuments()
        Session.Invoices.ReloadTreeMenuRowCounts()
    End Sub

    Private Sub ApproveDoc()
        ForSelectedDocuments(Sub(id) Session.Flow.ApproveDocument(id))
    End Sub

    ''' <summary>
    ''' Each document is declined after its decline note; the note is required when a minimum
    ''' note length is configured. Cancelling a note stops there.
    ''' </summary>
    Private Sub DeclineDoc()
        If Not Session.Invoices.OnEnsureEverythingIsSaved(False) Then Exit Sub
        Dim mode As DeclineNoteDisplayMode = If(Session.Configuration.GetKeyValue("Declinenote_MinimumLength") <> "", DeclineNoteDisplayMode.DisplayMandatory, DeclineNoteDisplayMode.DisplayOptional)
        For Each id As Guid In GetSelectedRows()
            Using frm As New frmDeclineNote
                frm.Initialize(id, mode)
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit For
            End Using
            Session.Flow.DeclineDocument(id)
            docList.HideDocumentRow(id)
        Next
        Session.Invoices.ReloadTreeMenuRowCounts()
    End Sub

    Private Sub AssignToOtherUser()
        Using frm As New frmSelectUser
            If frm.ShowDialog(Me) <> DialogResult.Yes Then Exit Sub
            Dim login As String = frm.SelectedUser.login
            ForSelectedDocuments(Sub(id) Session.Flow.FlowTo(login, id, FlowToUserMethod.OnlyOneOwner))
        End Using
    End Sub

    Private Sub btnAssignMe_Click(sender As Object, e As EventArgs) Handles btnAssignMe.Click
        Try
            ForSelectedDocuments(Sub(id) Session.Flow.FlowTo(Session.Users.CurrentUser.UserLogin, id, FlowToUserMethod.OnlyOneOwner))
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.btnAssignMe_Click():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the delete note (kept on each document when written), then deletes the documents.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click, ctxBtnDelete.Click
        Try
            If Not btnDelete.Enabled OrElse GetSelectedRows().Count = 0 Then Exit Sub
            Using frm As New frmDeleteNote
                frm.Initialize()
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim note As String = frm.noteText.Trim()
                ForSelectedDocuments(Sub(id)
                                         If note <> "" Then Session.Notes.Addnote(id, note)
                                         ctImageList_onDelete(id)
                                     End Sub)
            End Using
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.btnDelete_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnPayed_Click(sender As Object, e As EventArgs) Handles btnPayed.Click, ctxBtnPayed.Click
        Try
            ForSelectedDocuments(Sub(id) Session.Flow.SetItemFlowStatus(id, FlowStatus.Paid))
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.btnPayed_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnArchive_Click(sender As Object, e As EventArgs) Handles btnArchive.Click, ctxBtnArchive.Click
        Try
            ForSelectedDocuments(Sub(id) Session.Flow.SetItemFlowStatus(id, FlowStatus.Archived))
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.btnArchive_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click, ctxBtnRefresh.Click
        RefreshDatagridView()
    End Sub

    ''' <summary>
    ''' Shows the properties of the first selected invoice's document (its first file).
    ''' </summary>
    Private Sub ctxBtnProperties_Click(sender As Object, e As EventArgs) Handles ctxBtnProperties.Click
        Dim ids As List(Of Guid) = GetSelectedRows()
        If ids.Count = 0 Then Exit Sub
        Dim files As List(Of Document) = Session.Invoices.GetDocumentList(ids(0))
        If files.Count = 0 Then Exit Sub
        Using frm As New frmFileProperties
            frm.Initialize(files(0).Id)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Exports the list as it shows to a workbook and opens it; a failure to open it is reported.
    ''' </summary>
    Private Sub btnExcel_ButtonClick(sender As Object, e As EventArgs) Handles btnExcel.ButtonClick
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            If ExportToExcel(file) Then Process.Start(file)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.btnExcel_ButtonClick(): " & file & ": " & ex.Message, ex)
        End Try
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        Using dlg As New SaveFileDialog With {.Filter = "Excel|*.xlsx"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then ExportToExcel(dlg.FileName)
        End Using
    End Sub

    Private Function ExportToExcel(FileName As String) As Boolean
        Try
            Using exporter As New UltraGridExcelExporter
                exporter.Export(docList.Grid, FileName)
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(Session.Translate.GetText("ERR_EXPORT") & vbCrLf & ex.Message, Session.Translate.GetText("EXPORT_XLS"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    Private Sub ctrlDataList_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        SetFocus()
    End Sub

    ''' <summary>
    ''' F5 refreshes the list, as the Refresh button's caption says.
    ''' </summary>
    Private Sub ctrlDataList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            RefreshDatagridView()
            e.Handled = True
        End If
    End Sub

    Private Sub OcrSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OcrSearchToolStripMenuItem.Click
        If TextBox_OCRSearch.Visible Then TextBox_OCRSearch.Focus()
    End Sub

    ''' <summary>
    ''' The timer runs once the selection has rested for its interval, so the lock of the selected
    ''' document (an API call) is read once and not for every row passed.
    ''' </summary>
    Private Sub _DocumentTimer_Tick(sender As Object, e As EventArgs) Handles _DocumentTimer.Tick
        _DocumentTimer.Stop()
        SetDeleteButtonLock()
    End Sub

    Private Sub docList_SelectionChanged(sender As Object, e As EventArgs)
        _DocumentTimer.Stop()
        _DocumentTimer.Start()
    End Sub
End Class
