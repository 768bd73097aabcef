Imports Syveza.Invoices
Imports Syveza.BFOnline.Library.Extensions
Imports Syveza.BFOnline.Library
Imports Syveza.Entities
Imports System.Globalization
Imports SyveZa.BatchFlow4.Controls.Flow
Imports SyveZa.BatchFlow4.Controls.ProkuraMatrix
Imports Infragistics.Win.UltraWinGrid

Partial Public Class ctrlDataList
	Inherits System.Windows.Forms.UserControl


	''' <summary>
	''' Enables both delete buttons unless another user holds the lock, that is, unless LockedBy has
	''' text and IsMe is False. The document checked is the first selected row, or the grid's first
	''' row when nothing is selected. An empty grid leaves the buttons unchanged.
	''' </summary>
	Private Sub SetDeleteButtonLock()

		Try
			If docList.RowCount = 0 Then Exit Sub

			Dim _il As Syveza.Entities.ItemLock
			Dim S As Guid = Guid.Empty

			If docList.SelectedRows.Count > 0 Then
				S = New Guid(docList.SelectedRows(0).Cells("Id").Value.ToString)
			Else
				S = New Guid(docList.Grid.Rows(0).Cells("Id").Value.ToString)
			End If
			_il = session.Invoices.LockedByWho(S)
			If _il.LockedBy <> "" And _il.IsMe = False Then
				ctxBtnDelete.Enabled = False
				btnDelete.Enabled = False
			Else
				ctxBtnDelete.Enabled = True
				btnDelete.Enabled = True
			End If

		Catch ex As Exception
			' Exception handling is of no use here
		End Try

	End Sub

	''' <summary>
	''' Unsaved changes are settled first, and a False from OnEnsureEverythingIsSaved ends the click
	''' without asking. After a Yes, the grid is refreshed only when CancelSelectedRows reports at
	''' least one cancelled flow.
	''' </summary>
	Private Sub btnCancelFlow_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles btnCancelFlow.Click

		Try
			If session.Invoices.OnEnsureEverythingIsSaved(False) = True Then
				If MessageBox.Show(session.Translate.GetText("ASK_CANCELFLOW"), session.Translate.GetText("CANCELFLOW"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
					If CancelSelectedRows() = True Then
						RefreshDatagridView()
					End If
				End If
			End If

		Catch ex As Exception
			session.Exceptions.Report("ctrlList.btnCancelFlow_Click():" & ex.Message, ex)
		End Try

	End Sub

	Private Sub CancelSelectedFlow(ByVal rowId As Guid)
		' An empty Guid is skipped, so a row without an id makes no CancelFlow call.
		If Not rowId.Equals(Guid.Empty) Then
			session.Flow.CancelFlow(rowId)
		End If
	End Sub

	''' <summary>
	''' Becomes True once any selected row's flow is cancelled. An exception stops the loop, so rows
	''' after the failing one keep their flow, and it is reported.
	''' </summary>
	Private Function CancelSelectedRows() As Boolean
		Dim result As Boolean

		Try
			result = False
			Dim row As UltraGridRow
			For Each row In docList.SelectedRows
				Dim id As Guid = CType(row.Cells("Id").Value, Guid)
				session.Flow.CancelFlow(id)
				result = True
			Next
			Return result
		Catch ex As Exception

			session.Exceptions.Report("ctrlList.CancelSelectedRows():" & ex.Message, ex)
		End Try

	End Function

	Private Sub TextBox_OCRSearch_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles TextBox_OCRSearch.KeyDown

		Try
			If Argument.KeyCode = Keys.Enter Then
				' Single quotes are doubled for the SQL literal and double quotes for the phrase
				' inside CONTAINS. For example, it's becomes it''s, and the filter reads CONTAINS
				' (OCRText, '"it''s"').
				Dim searchText As String = TextBox_OCRSearch.Text.Trim().Replace("'", "''").Replace("""", """""")
				If searchText.Length > 0 Then
					' FileId = SubItem.Id ties the OCR text to the listed item, so a row matches
					' when its text holds the whole phrase. A blank box searches with an empty
					' filter.
					Search(String.Format(CultureInfo.InvariantCulture, "EXISTS (SELECT 1 FROM OCRText WHERE FileId = SubItem.Id AND CONTAINS (OCRText, '""{0}""'))", searchText), False)
				Else Search("", False)
				End If
			End If
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.TextBox_OCRSearch_KeyDown: " & ex.Message, ex)
		End Try

	End Sub

	Private Sub TextBox_QuickSearch_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles TextBox_QuickSearch.KeyDown

		Try
			If Argument.KeyCode = Keys.Enter Then
				' Each # is stripped so it cannot be taken for the placeholder in the configured
				' templates; % and single quotes are removed as well.
				Dim QuickSearchTerm = Me.TextBox_QuickSearch.Text.Replace("#", "").Replace("%", "").Replace("'", "").Trim
				If QuickSearchTerm.Length > 0 Then
					' A numeric term goes into LISTFILTER_NUMBER with commas turned to dots, so
					' 12,50 is inserted as 12.50. Any other term goes into LISTFILTER_STRING_V2 as
					' typed. Every # in the template is replaced.
					If IsNumeric(QuickSearchTerm) Then
						Search(session.Configuration.GetKeyValue("LISTFILTER_NUMBER").Replace("#", QuickSearchTerm.Replace(",", ".")), False)
					Else
						Search(session.Configuration.GetKeyValue("LISTFILTER_STRING_V2").Replace("#", QuickSearchTerm), False)
					End If
				Else Search("", False)
				End If
				' Set only for Enter, so other keys reach the text box as usual.
				Argument.Handled = True
			End If

		Catch ex As Exception
			session.Exceptions.Report("ctrlList.TextBox_QuickSearch_KeyDown: " & ex.Message, ex)
		End Try

	End Sub

	Private Sub NumericUpDown_Limit_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles NumericUpDown_Limit.KeyDown

		Try
			If Argument.KeyCode = Keys.Enter Then
				' Reruns the last filter, so a new limit takes effect without retyping the search.
				Search(LastWhere, False)
			End If
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.NumericUpDown_Limit_KeyDown: " & ex.Message, ex)
		End Try

	End Sub

	Private Sub NumericUpDown_Limit_ValueChanged(Sender As Object, Argument As EventArgs) Handles NumericUpDown_Limit.ValueChanged

		Try
			' The value is saved only while Tag holds 1; CInt of an unset Tag gives 0, so changes
			' made then are not stored. The key is DOCUMENT_LIMIT_ followed by the menu item's Id
			' as 32 uppercase hex digits without dashes.
			If CInt(NumericUpDown_Limit.Tag) = 1 Then
				session.UserSettings.SetValue("DOCUMENT_LIMIT_" + _CurrentMenuItem.Id.ToString("N").ToUpperInvariant, NumericUpDown_Limit.Value.ToString())
			End If
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.NumericUpDown_Limit_ValueChanged: " & ex.Message, ex)
		End Try

	End Sub

	Private Sub bs_DataSourceChanged(sender As Object, e As EventArgs) Handles bs.DataSourceChanged

		Try
			' Any new data source marks the data as not yet loaded.
			_DataIsLoaded = False
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.bs_DataSourceChanged():" & ex.Message, ex)
		End Try

	End Sub

	Private Sub doCreditorOCR()
		Try
			For Each id As Guid In GetSelectedRows()
				Dim d As New Document(id, session)

				If d.OcrDone Then

				End If
			Next
		Catch ex As Exception
			session.Exceptions.Report("Error in ctrlList.doOcr: " & ex.Message, ex)
		Finally
		End Try

	End Sub

	Private Sub btnNotes_Click(sender As Object, e As EventArgs) Handles btnNotes.Click
		addNote()
	End Sub

	''' <summary>
	''' The note dialog opens for the first selected document only. With no selection it is skipped,
	''' and the method returns whatever _isSaved already held.
	''' </summary>
	Private Function addNote() As Boolean
		Dim s = GetSelectedRows()
		If s.Count > 0 Then
			Dim f As New frmNotes
			f.Initialize(s(0))
			f.ShowDialog(Me)

			_isSaved = f.IsSaved
		End If
		Return _isSaved
	End Function

	Private Sub btnImageList_Click(Sender As Object, Argument As EventArgs) Handles btnImageList.Click
		Cursor = Cursors.WaitCursor
		Dim items As List(Of Guid) = New List(Of Guid)
		' With more than one selected row only those rows are shown; with one or none, every row
		' of the grid is shown.
		If GetSelectedRows().Count > 1 Then
			items = GetSelectedRows()
		Else
			For Each r In docList.Grid.Rows
				items.Add(CType(r.Cells("id").Value, Guid))
			Next
		End If

		Cursor = Cursors.Default

		If MessageBox.Show(session.Translate.GetText("ASK_OPEN_LISTVIEW", items.Count.ToString), session.Translate.GetText("OPEN_THUMBNAILS"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
			' Processes pending window messages so the closed message box is repainted away before
			' the thumbnails load.
			Application.DoEvents()
			Using ThumbnailForm As New frmImageList
				ThumbnailForm.Initialize(items)
				ThumbnailForm.ShowDialog(Me)
				' The list is refreshed only when the thumbnail form deleted something. The wait
				' cursor set here is reset after the form is disposed.
				If ThumbnailForm.HasDeleted = True Then
					Cursor = Cursors.WaitCursor
					RefreshDatagridView()
				End If
			End Using
			Cursor = Cursors.Default
		End If
	End Sub

	''' <summary>
	''' Owners are cleared before the status becomes DELETED. btnDelete_Click runs this for each
	''' document it deletes.
	''' </summary>
	Private Sub ctImageList_onDelete(id As Guid)
		session.Flow.ClearOwners(id)
		session.Flow.SetItemFlowStatus(id, FlowStatus.DELETED)
	End Sub

	Private Sub btnReassign_ButtonClick(sender As Object, e As EventArgs) Handles btnReassign.ButtonClick
		' Clicking the main part of the split button opens the same list as the arrow.
		btnReassign.ShowDropDown()
	End Sub

	'Gather all user who has replied in the flow.
	Private Sub btnReassign_DropDownOpening(sender As Object, e As EventArgs) Handles btnReassign.DropDownOpening
		' The list is rebuilt on every opening from the replies in the current row's flow. A reply
		' whose name matches no user is left out, as are a display name already listed and the
		' current user, so two users sharing a display name appear once.
		btnReassign.DropDownItems.Clear()
		Cursor = Cursors.WaitCursor

		Try
			Dim _insertId As Guid = CType(session.Invoices.currentRow("Id"), Guid)
			Dim _flowReplies As DataSet = session.Flow.GetFlowReplies(session.Flow.GetFlowIdByItemId(_insertId))
			For Each _flowReply As DataRow In _flowReplies.Tables(0).Rows
				Dim _replyUser As Syveza.Entities.User = session.Users.GetByLoginOld(_flowReply("replyname").ToString)
				If _replyUser IsNot Nothing AndAlso Not ItemExists(_replyUser.DisplayName) And Not _replyUser.Id = session.Users.CurrentUser.Id Then
					Dim _reassignButton = btnReassign.DropDownItems.Add(_replyUser.DisplayName)
					AddHandler _reassignButton.Click, AddressOf AssignToUserClick
					_reassignButton.Tag = _replyUser
					_reassignButton.Image = My.Resources.user1
				End If
			Next
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.btnReassign_DropDownOpening():" & ex.Message, ex)
		End Try
		' This sits outside the Try, so the cursor is restored after a reported exception too.
		Cursor = Cursors.Default
	End Sub

	Private Function ItemExists(displayname As String) As Boolean
		For Each _btnItem As System.Windows.Forms.ToolStripItem In btnReassign.DropDownItems
			' Exact text comparison against the entries added so far.
			If _btnItem.Text = displayname Then Return True
		Next
		Return False
	End Function

	Private Sub AssignToUserClick(sender As Object, e As EventArgs)
		' Acts on Invoices.currentRow, not on the grid selection. FlowTo runs with RemoveMe for
		' the user kept in the entry's Tag.
		Dim _insertId As Guid = CType(session.Invoices.currentRow("Id"), Guid)
		Dim _button As ToolStripItem = CType(sender, ToolStripItem)
		Dim _user As Syveza.Entities.User = CType(_button.Tag, Syveza.Entities.User)
		session.Flow.FlowTo(_user.login, _insertId, FlowToUserMethod.RemoveMe)
		Dim _body As String = ""
	End Sub

	Private Sub StartFlowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartFlowToolStripMenuItem.Click
		Try
			' The menu item acts only while the toolbar button is visible, so both follow the same
			' rule; the export item below does the same with btnAttain.
			If btnStartFlow.Visible Then doStartFlow()
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.StartFlowToolStripMenuItem_Click():" & ex.Message, ex)
		End Try
	End Sub

	Private Sub ExportErpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportErpToolStripMenuItem.Click
		Try
			If btnAttain.Visible Then DoExportErp()
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.ExportErpToolStripMenuItem_Click():" & ex.Message, ex)
		End Try
	End Sub

	Private Sub showNewSearchButtons(show As Boolean)
		' The search and clear buttons occupy the last two columns of the search layout. When
		' hidden, those columns get an absolute width of 0 so they take no space; when shown, they
		' size to their buttons.
		If show = True Then
			btn_Clear.Show()
			btn_Search.Show()
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 1).SizeType = SizeType.AutoSize
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 2).SizeType = SizeType.AutoSize
		Else
			btn_Clear.Hide()
			btn_Search.Hide()
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 1).SizeType = SizeType.Absolute
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 1).Width = 0
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 2).SizeType = SizeType.Absolute
			TableLayoutPanel_Search.ColumnStyles(TableLayoutPanel_Search.ColumnCount - 2).Width = 0
		End If
	End Sub

	Private Sub SaveColumns(sender As Object, e As EventArgs) Handles SaveColumnWidthToolStripMenuItem.Click
	End Sub

	Private Sub SortColumns(sender As Object, e As EventArgs) Handles btnSortcolumns.Click
	End Sub

	Private Sub Save(sender As Object, e As EventArgs) Handles ToolStripButton_Save.Click
	End Sub

	Private Sub Mail(sender As Object, e As EventArgs) Handles ToolStripButton_Mail.Click
	End Sub

	Private Sub Print(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Print.Click, ToolStripButton_Print.Click
	End Sub

	Private Sub dg_CursorChanged(sender As Object, e As EventArgs)
	End Sub

	Private Sub ListPanel_Paint(sender As Object, e As PaintEventArgs) Handles ListPanel.Paint
	End Sub

	Private Sub btn_Search_Click(sender As Object, e As EventArgs) Handles btn_Search.Click
		ApplyFilter()
	End Sub

	Private Sub btn_Clear_Click(sender As Object, e As EventArgs) Handles btn_Clear.Click
		' With the rows gone, ApplyFilter works from an empty search grid.
		DataGridView_Search.Rows.Clear()
		ApplyFilter()
	End Sub

	Private Sub DataGridView_Search_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_Search.KeyDown
		' Only Ctrl+Enter applies the filter, and plain Enter is left to the grid. In VB, = binds
		' tighter than And, so this reads Control And (KeyCode = Enter).
		If e.Control And e.KeyCode = Keys.Enter Then
			ApplyFilter()
		End If
	End Sub

	Private Sub TextBox_QuickSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBox_QuickSearch.TextChanged
	End Sub

	Private Sub ToolTip_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip.Popup
	End Sub

	Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
	End Sub

	Private Sub BtnStartPaymentFlow_Click(sender As Object, e As EventArgs) Handles btnStartPaymentFlow.Click
		' The payment actions are carried out by docList on its own selection.
		docList.doStartPaymentFlow()
	End Sub

	Private Sub BtnRetryPayment_Click(sender As Object, e As EventArgs) Handles btnRetryPayment.Click
		docList.doSendToPayment()
	End Sub

	Private Sub BtnApproveAndPay_Click(sender As Object, e As EventArgs) Handles btnApproveAndPay.Click
		' The wait cursor shows while the call runs on the UI thread.
		Cursor.Current = Cursors.WaitCursor
		docList.DoApproveAndStartPaymentFlow()
		Cursor.Current = Cursors.Default
	End Sub

	Private Sub btnMoveDocuments_Click(sender As Object, e As EventArgs) Handles btnMoveDocuments.Click
		docList.MoveDocuments()
	End Sub

	Private Function showNovemberFirstApproveUrl() As Boolean
		Dim url As String = session.ApiClient.GetApproveUrl()
		Dim customerNumber As String = session.Configuration.GetKeyValue("NOVEMBERFIRST_CUSTOMER_NUMBER")
		' The whole URL is lowercased before <customerno> is replaced, so the placeholder matches
		' in any case while the customer number keeps its own case.
		url = url.ToLower().Replace("<customerno>", customerNumber)
		' The result is True only when StartBrowser returns no text; the click handler ignores it.
		If Syveza.BatchFlow4.Controls.NovemberFirst.Helpers.StartBrowser(url) <> "" Then
			Return False
		Else Return True
		End If
	End Function

	Private Sub btnApproveInNovemberFirst_Click(sender As Object, e As EventArgs) Handles btnApproveInNovemberFirst.Click
		showNovemberFirstApproveUrl()
	End Sub

	Private Sub loadFlowToUserDialog()
		' A current row is required. Replace and Inject both send the item, the current user's Id
		' and the chosen Id. Any other flow type, a cancelled dialog or a Nothing result does
		' nothing.
		If session.Invoices.currentRow Is Nothing Then Exit Sub
		Dim insertId As Guid = CType(session.Invoices.currentRow("Id"), Guid)

		Dim flowToUserForm As FrmFlowToUser = New FrmFlowToUser
		flowToUserForm.Initialize()
		If flowToUserForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Dim result As FlowToUserResult = flowToUserForm.Result()
			If result Is Nothing Then Exit Sub
			Select Case result.FlowType
				Case FlowToUserType.Replace
					session.ApiClient.ReplaceUserInActiveFlow(insertId, session.Users.CurrentUser.Id, result.Id)
				Case FlowToUserType.Inject
					session.ApiClient.InjectUserInActiveFlow(insertId, session.Users.CurrentUser.Id, result.Id)
			End Select
		End If
	End Sub

	Private Sub btnFlowToUser_Click(sender As Object, e As EventArgs) Handles btnFlowToUser.Click
		loadFlowToUserDialog()
	End Sub

	Private Sub Merge(sender As Object, e As EventArgs) Handles ToolStripButton_Merge.Click
		Try
			If docList.SelectedRows.Count > 0 Then
				Dim dlg As New frmMergeDocuments
				dlg.SelectedAttachments = docList.GetSelectedRows()
				dlg.initialize()
				' Only on OK are the selected rows hidden, the grid reloaded and the folder counts
				' read again; otherwise the list stays as it was.
				If dlg.ShowDialog() = DialogResult.OK Then
					docList.HideSelectedDocuments()
					docList.RefreshGrid()
					session.Invoices.ReloadTreeMenuRowCounts()
				End If
			End If
		Catch ex As Exception
			session.Exceptions.Report("ctrlList.Merge:  " & ex.Message, ex)
		End Try
	End Sub

	Private Async Sub btnMatch_Click(sender As Object, e As EventArgs) Handles btnMatch.Click
		Dim view As New frmMatchView
		' A DocumentType of 6 opens the view in salesorder mode; any other value passes Nothing.
		' The row is saved after Initialize completes and before the modeless view is shown, owned
		' by this control.
		If session.Invoices.CurrentRow("DocumentType").ToString() = "6" Then
			Await view.Initialize("salesorder")
		Else
			Await view.Initialize(Nothing)
		End If
		session.Invoices.SaveRowNow()
		view.Show(Me)
	End Sub

	Private Async Sub btnRequisitionView_Click(sender As Object, e As EventArgs) Handles btnRequisitionView.Click
		Dim view As New frmMatchView
		' Same order of steps as btnMatch_Click, with the view opened in requisition mode.
		Await view.Initialize("requisition")
		session.Invoices.SaveRowNow()
		view.Show(Me)
	End Sub

End Class
