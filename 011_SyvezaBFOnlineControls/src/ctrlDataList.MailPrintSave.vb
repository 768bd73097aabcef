Imports System.Globalization
Imports Syveza.Entities
Imports Syveza.Base
Imports SyveZa.BatchFlow4.Controls.Export
Imports Spire.Pdf
Imports System.Net.Mail
Imports System.IO
Imports System.Text
Imports SyveZa.BatchFlow4.Controls.DocumentUtils
Imports Microsoft.Office.Interop
Imports Win32Mapi
Imports Syveza.BFOnline.Controls.DocumentList

Partial Public Class ctrlDataList
    Inherits UserControl

    ''' <summary>
    ''' Last holds the most recent filter query text built by SearchOld, and LastWhere holds the
    ''' user WHERE text that produced it. Comparing a new query against Last decides whether a
    ''' non-initial search reloads at all and whether an initial load selects all rows.
    ''' </summary>
    Dim Last As String = ""
    Dim LastWhere As String = ""
    ''' <summary>
    ''' Set to True only by the Load event handler below.
    ''' </summary>
    Dim Loaded As Boolean = False

    Dim _isSaved As Boolean = False


    Dim _ViewName As String = String.Empty
    Dim _DataIsLoaded As Boolean = False
    Dim _ViewReadonly As Boolean = False
    Dim _IgnoreDisplayNoDocument As Boolean = False

    Dim _ReadonlyUser As Boolean = False

#Region "Initializer"


    ''' <summary>
    ''' ctrlDataList initialization
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        DataGridView_Search.AutoSize = True

        ' The three session-wide invoice events go through the same Print, Save and Mail routines
        ' as the toolbar buttons. A print, save or mail request raised anywhere in the session
        ' therefore acts on the rows currently selected in this control's list.
        AddHandler SharedSession.Session.Invoices.onPrintDocument, AddressOf PrintDocument
        AddHandler SharedSession.Session.Invoices.onSaveDocumentAsFile, AddressOf SaveDocumentAsFile
        AddHandler SharedSession.Session.Invoices.onSendDocumentAsMail, AddressOf SaveDocumentAsMail
        btn_Clear.Text = SharedSession.Session.Translate.GetText("Clear_SerachForInvoiceList")
        btn_Search.Text = SharedSession.Session.Translate.GetText("Filter_InvoiceList")

        ' Called with the checkbox's current state so the search buttons match it before the user
        ' ever toggles it.
        showNewSearchButtons(CheckBox_AdvancedSearch.Checked)

        ' Only the exact configuration string "1" moves the filter shortcut to Ctrl+F3. Any other
        ' value, including an empty one, keeps plain F3.
        If SharedSession.Session.Configuration.GetKeyValue("AdvFieldSearch_Use") = "1" Then
            FilterF3ToolStripMenuItem.ShortcutKeys = CType(Keys.Control Or Keys.F3, Keys)
        Else
            FilterF3ToolStripMenuItem.ShortcutKeys = Keys.F3
        End If

    End Sub

    ''' <summary>
    ''' These three parameterless wrappers let the session events reuse the toolbar handlers
    ''' unchanged.
    ''' </summary>
    Private Sub SaveDocumentAsMail()
        Mail()
    End Sub

    Private Sub SaveDocumentAsFile()
        Save()
    End Sub

    Private Sub PrintDocument()
        Print()
    End Sub

#End Region

#Region "Keyboard navigation"

    Public Sub SetFocus()
        docList.SetFocus()
    End Sub

#End Region

#Region "Search Box"

    Private Sub CheckBox_AdvancedSearch_CheckedChanged(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles CheckBox_AdvancedSearch.CheckedChanged
        Try

            ' The grid is emptied before InitializeSearch runs, so afterwards it holds only the
            ' rows that InitializeSearch supplies.
            DataGridView_Search.Rows.Clear()
            InitializeSearch()

            ' While AllowUserToAddRows is on, Rows.Count includes the blank new-row placeholder. A
            ' count above one therefore means at least one real search row exists, and from then
            ' on adding rows is switched off.
            If DataGridView_Search.Rows.Count > 1 Then
                DataGridView_Search.AllowUserToAddRows = False
            End If

            ' The grid's visibility and the search buttons both follow the checkbox. Focus moves
            ' into the grid only when it is shown.
            DataGridView_Search.Visible = CheckBox_AdvancedSearch.Checked
            showNewSearchButtons(CheckBox_AdvancedSearch.Checked)

            If DataGridView_Search.Visible Then
                DataGridView_Search.Focus()
            End If

        Catch ex As Exception
            ' Failures are reported through the session and not rethrown, so toggling the checkbox
            ' never propagates an exception to the form.
            SharedSession.Session.Exceptions.Report("ctrlList.CheckBox_AdvancedSearch_CheckedChanged: " + ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Datagridview"


#End Region

#Region "Document List"

    Private Sub ctrlDataList_Load(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles Me.Load
        Loaded = True
    End Sub

#End Region

#Region "ToolstripButtons"

    ''' <summary>
    ''' The selected rows are keyed by grid index in a SortedList, so documents are exported in
    ''' on-screen order, not selection order. For example, selecting rows 5, 2 and 9 in that order
    ''' exports 2, 5, 9.
    ''' </summary>
    Private Sub Mail() Handles ToolStripButton_Mail.Click
        Try
            If docList.SelectedRows.Count > 0 Then
                Dim Sorted As New SortedList(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow)
                Dim ConfirmationMessage As String

                For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In docList.SelectedRows
                    Sorted.Add(Row.Index, Row)
                Next

                If Sorted.Count > 1 Then
                    ' With several rows the translated text gets the count as its format argument,
                    ' so three rows fill {0} with "3". A single row uses a fixed text with no
                    ' count.
                    ConfirmationMessage = String.Format(CultureInfo.InvariantCulture, SharedSession.Session.Translate.GetText("MAIL_DOCUMENTS_CONFIRMATION"), Sorted.Count.ToString)
                Else
                    ConfirmationMessage = SharedSession.Session.Translate.GetText("MAIL_DOCUMENT_CONFIRMATION")
                End If

                ExportDocumentsToMail(ConfirmationMessage, Sorted)
            End If
        Catch ex As OutOfMemoryException
            ' OutOfMemoryException is caught before the general handler so that it shows a
            ' specific attachment message instead of being reported as an error.
            MessageBox.Show(SharedSession.Session.Translate.GetText("EMAIL_ATTACHMENT_OUT_OF_MEMORY"), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.Mail:  " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shared so other controls can pass their own sorted rows. It shows the export dialog, writes
    ''' the results to temp files filtered by a per-file size limit, and then sends them by SMTP,
    ''' SimpleMapi or Outlook depending on configuration. All temp files are deleted at the end, and
    ''' on success history is recorded for every row.
    ''' </summary>
    Public Shared Sub ExportDocumentsToMail(Message As String, Sorted As SortedList(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow))
        Dim maxSize As Integer
        Dim maxFileSize As Integer
        Using export As New SyveZa.BatchFlow4.Controls.Export.frmExport(Message, SharedSession.Session.Translate.GetText("SEND"), Sorted.Values, True, True)
            If export.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Both limits are configured in megabytes. TryParse leaves 0 for a missing or
                ' non-numeric value, and 0 falls back to 25 MB. For example, "10" becomes 10485760
                ' bytes, while "" becomes 26214400 bytes.
                Integer.TryParse(SharedSession.Session.Configuration.GetKeyValue("EMAIL_MAX_ATTACHMENT_TOTAL_SIZE_MB"), maxSize)
                Integer.TryParse(SharedSession.Session.Configuration.GetKeyValue("EMAIL_MAX_ATTACHMENT_FILE_SIZE_MB"), maxFileSize)
                If maxSize = 0 Then
                    maxSize = 1024 * 1024 * 25
                Else
                    maxSize *= 1024 * 1024
                End If
                If maxFileSize = 0 Then
                    maxFileSize = 1024 * 1024 * 25
                Else
                    maxFileSize *= 1024 * 1024
                End If

                ' Collects the temp path of every attachment that passed the size check; each path
                ' is deleted after sending.
                Dim allFiles As New List(Of String)
                ' For ZIP we combine everything into one ZIP
                ' and then adds that to email.
                If export.ExportToZIP Then
                    ' Each ZIP is checked against the per-file limit. An oversize ZIP is reported
                    ' and skipped, and the others are written to the temp folder as key.zip.
                    For Each zip As KeyValuePair(Of String, Byte()) In export.ZipResults.ToList()
                        If zip.Value.Length > maxFileSize Then
                            ' VB's / operator is floating-point division, so the limit is shown in
                            ' megabytes: 26214400 bytes displays as 25.
                            MessageBox.Show(String.Format(SharedSession.Session.Translate.GetText("EMAIL_ATTACHMENT_EXCEED_MAX"), zip.Key, maxFileSize / 1024 / 1024), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            ' Path.GetTempPath returns a path ending in a directory separator, so
                            ' plain concatenation yields temp folder + key + ".zip".
                            Dim tmp = String.Format("{0}{1}.zip", Path.GetTempPath(), zip.Key)
                            IO.File.WriteAllBytes(tmp, zip.Value)
                            allFiles.Add(tmp)
                        End If
                    Next
                Else
                    ' A PDF's size is known only after it has been written, so an oversize file is
                    ' deleted right after the check. A failure saving one document is reported,
                    ' and the loop continues with the rest.
                    For Each doc In export.Results
                        Dim tmpFile = Path.Combine(path1:=Path.GetTempPath(), path2:=doc.Tag & ".pdf")
                        Try
                            doc.SaveToFile(tmpFile)
                            Dim f As New FileInfo(tmpFile)
                            If f.Length > maxFileSize Then
                                MessageBox.Show(String.Format(SharedSession.Session.Translate.GetText("EMAIL_ATTACHMENT_EXCEED_MAX"), doc.Tag, maxFileSize / 1024 / 1024), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                File.Delete(tmpFile)
                            Else
                                allFiles.Add(tmpFile)
                            End If
                        Catch ex As Exception
                            MessageBox.Show(String.Format(SharedSession.Session.Translate.GetText("FAILED_TO_SAVE_PDF_TEMP"), tmpFile), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End Try
                    Next
                End If


                ' Only the exact value "1" selects the SMTP path with its own compose dialog; any
                ' other value uses a desktop mail client.
                If SharedSession.Session.Configuration.GetKeyValue("mail_sender_CustomeE-mail") = "1" Then

                    Using MailSender = New frmMailSender
                        If MailSender.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' Client and message are created outside the Try so that the Finally
                            ' block can dispose them even if configuration or sending throws.
                            Dim client As New SmtpClient
                            Dim mail As New MailMessage
                            Try

                                Dim sendertxt As String = SharedSession.Session.Configuration.GetKeyValue("mail_sender_username")
                                ' The setting is parsed as Int16 and then converted to Boolean, so
                                ' "0" gives False and any other number gives True. Non-numeric
                                ' text throws into the Catch below.
                                client.UseDefaultCredentials = Convert.ToBoolean(Convert.ToInt16(SharedSession.Session.Configuration.GetKeyValue("mail_sender_useDefaultCredentials")))
                                ' The configured account's credentials are set first and replaced
                                ' if the user chose another sender in the dialog. The From address
                                ' remains the configured username in both cases.
                                client.Credentials = New System.Net.NetworkCredential(sendertxt, SharedSession.Session.Configuration.GetKeyValue("mail_sender_password"))
                                If MailSender.isOtherSender.Checked = True Then
                                    client.Credentials = New System.Net.NetworkCredential(MailSender.username.Text, MailSender.password.Text)
                                End If
                                ' Port and EnableSsl are assigned from configuration strings by VB
                                ' implicit conversion. Text that does not convert throws and is
                                ' shown by the Catch as a mail error.
                                client.Port = SharedSession.Session.Configuration.GetKeyValue("mail_sender_port")
                                client.EnableSsl = SharedSession.Session.Configuration.GetKeyValue("mail_sender_enableSSL")
                                client.Host = SharedSession.Session.Configuration.GetKeyValue("mail_sender_host")
                                mail = New MailMessage

                                mail.From = New MailAddress(sendertxt)
                                mail.To.Add(MailSender.e_mail.Text)
                                ' The copy to self goes to whichever account authenticated: the
                                ' other sender's username when that option is checked, otherwise
                                ' the configured sender.
                                If MailSender.sendToSender.Checked = True Then
                                    If MailSender.isOtherSender.Checked = True Then
                                        mail.To.Add(MailSender.username.Text)
                                    Else
                                        mail.To.Add(sendertxt)
                                    End If


                                End If
                                mail.Subject = MailSender.subject.Text
                                mail.IsBodyHtml = False
                                mail.Body = MailSender.textBody.Text

                                ' In ZIP mode the attachments are built from the in-memory bytes
                                ' instead of the temp files. The same size test is applied again,
                                ' so ZIPs skipped earlier also stay out of the message.
                                If export.ExportToZIP Then
                                    For Each zip As KeyValuePair(Of String, Byte()) In export.ZipResults.ToList()
                                        ' The stream is released together with the attachment after sending
                                        If zip.Value.Length <= maxFileSize Then
                                            Dim memStream As New IO.MemoryStream(zip.Value)
                                            Dim fileAttachment As New Net.Mail.Attachment(memStream, zip.Key & ".zip", "application/octet-stream")
                                            mail.Attachments.Add(fileAttachment)
                                        End If
                                    Next
                                Else
                                    ' In PDF mode the temp files already filtered by size are
                                    ' attached directly.
                                    For Each t As String In allFiles
                                        Dim file = New System.Net.Mail.Attachment(t, "application/octet-stream")
                                        mail.Attachments.Add(file)
                                    Next
                                End If

                                client.Send(mail)


                                ' Disposing each attachment releases the stream or file it holds.
                                ' This lets the temp-file deletion at the end of this method
                                ' remove files the attachments had opened.
                                For Each attachment As System.Net.Mail.Attachment In mail.Attachments
                                    attachment.Dispose()
                                Next
                                ' History is written only after Send returns. Any exception skips
                                ' it and shows the SMTP error text with the exception message.
                                UpdateHistoryEvents(Sorted, HistoryEvent.DocumentEmailed)
                            Catch ex As Exception
                                MessageBox.Show(SharedSession.Session.Translate.GetText("ERR_CustomeMail_MSG") & vbCrLf & vbCrLf & ex.Message, SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            Finally
                                ' The message and client are disposed whether sending succeeded or
                                ' failed.
                                mail.Dispose()
                                client.Dispose()
                            End Try
                        End If
                    End Using


                Else
                    Try
                        ' Only "1" selects SimpleMapi. Every temp file goes into one SimpleMapi
                        ' message with no total-size splitting, and Send is called with two empty
                        ' strings and True.
                        If SharedSession.Session.Configuration.GetKeyValue("LotusNoteAsDefault") = "1" Then

                            Dim spm As New SimpleMapi
                            For Each f As String In allFiles
                                spm.Attach(f)
                            Next
                            spm.Send("", "", True)

                        Else

                            ' The Outlook branch spreads the attachments over several mail items
                            ' so that each item's total stays within maxSize where possible.
                            Dim mails As New List(Of Microsoft.Office.Interop.Outlook.MailItem)
                            Dim totalSize As Integer = 0
                            Dim mailCount As Integer = 0
                            Dim currentMail = CType(New Microsoft.Office.Interop.Outlook.Application().CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)
                            mails.Add(currentMail)

                            For Each file As String In allFiles
                                Dim f As New FileInfo(file)
                                ' The running total includes the current file before the check.
                                ' Example with maxSize of 25 MB and files of 10, 12 and 8 MB: the
                                ' totals are 10 and 22, so both go into the first mail. Then 30
                                ' exceeds the limit, so a second mail starts with a total of 8. A
                                ' single file larger than maxSize still goes into a mail on its
                                ' own.
                                totalSize += f.Length
                                ' mailCount > 0 ensures that every new email have at least one attachment
                                If mailCount > 0 And totalSize > maxSize Then
                                    currentMail = CType(New Microsoft.Office.Interop.Outlook.Application().CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)
                                    mails.Add(currentMail)
                                    totalSize = CInt(f.Length)
                                End If
                                Try
                                    ' A failure adding one attachment is reported, and that file
                                    ' is counted and skipped; the remaining files are still
                                    ' attached.
                                    currentMail.Attachments.Add(file)
                                Catch ex As Exception
                                    MessageBox.Show(String.Format(SharedSession.Session.Translate.GetText("FAILED_TO_ADD_ATTACHMENT"), file, ex.Message), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End Try
                                mailCount += 1
                            Next

                            For Each item As Microsoft.Office.Interop.Outlook.MailItem In mails
                                Try
                                    ' Items are displayed for the user to finish rather than sent.
                                    ' A display failure is reported per item, and the other items
                                    ' are still shown.
                                    item.Display()
                                Catch ex As Exception
                                    MessageBox.Show(String.Format(SharedSession.Session.Translate.GetText("FAILED_TO_CREATE_OUTLOOK_MAIL"), ex.Message), SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End Try
                            Next
                        End If
                        ' Because attachment and display failures are caught inside the loops,
                        ' history is recorded here for all rows unless an exception escapes
                        ' elsewhere in the branch.
                        UpdateHistoryEvents(Sorted, HistoryEvent.DocumentEmailed)
                    Catch exEmail As Exception
                        MessageBox.Show(SharedSession.Session.Translate.GetText("ERR_OUTLOOK_MSG") & vbCrLf & vbCrLf & exEmail.Message, SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
                ' Finally, temp files removed
                For Each file In allFiles
                    ' Runs after every branch, including when the SMTP compose dialog was
                    ' cancelled, so no temp attachment file outlives this call unless its deletion
                    ' throws.
                    IO.File.Delete(file)
                Next

            End If
        End Using
    End Sub


    ''' <summary>
    ''' Reads each row's "Id" cell in index order and adds one history event with empty text per
    ''' document. After all rows, the current row is refreshed once.
    ''' </summary>
    Public Shared Sub UpdateHistoryEvents(Items As SortedList(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow), eventType As HistoryEvent)
        For Each item As KeyValuePair(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow) In Items
            Dim docID = item.Value.Cells("Id").Value
            SharedSession.Session.Flow.AddHistoryEvent(docID, eventType, "")
        Next
        SharedSession.Session.Invoices.RefreshCurrentRow()
    End Sub

    ''' <summary>
    ''' Uses the same index-ordered selection and confirmation text as Mail. Unlike Mail and Save,
    ''' it records no history event.
    ''' </summary>
    Public Sub Print() Handles ToolStripMenuItem_Print.Click, ToolStripButton_Print.Click
        Try
            If docList.SelectedRows.Count > 0 Then
                Dim Sorted As New SortedList(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow)
                Dim ConfirmationMessage As String

                For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In docList.SelectedRows
                    Sorted.Add(Row.Index, Row)
                Next

                If Sorted.Count > 1 Then
                    ConfirmationMessage = String.Format(CultureInfo.InvariantCulture, SharedSession.Session.Translate.GetText("PRINT_DOCUMENTS_CONFIRMATION"), Sorted.Count.ToString)
                Else
                    ConfirmationMessage = SharedSession.Session.Translate.GetText("PRINT_DOCUMENT_CONFIRMATION")
                End If
                Using export As New SyveZa.BatchFlow4.Controls.Export.frmExport(ConfirmationMessage, SharedSession.Session.Translate.GetText("PRINT"), Sorted.Values, False, False)
                    If export.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Using str = New MemoryStream()
                            ' SaveToStream leaves the stream positioned at its end, so it is
                            ' rewound to 0 before PdfPrint reads it.
                            export.Result.SaveToStream(str)
                            str.Position = 0
                            PdfPrint.Print(str)
                        End Using
                    End If
                End Using
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.Print:  " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same index-ordered selection as Mail. The file type offered in the save dialog
    ''' follows the export dialog's ZIP choice.
    ''' </summary>
    Private Sub Save() Handles ToolStripButton_Save.Click
        Try
            If docList.SelectedRows.Count > 0 Then
                Dim Sorted As New SortedList(Of Integer, Infragistics.Win.UltraWinGrid.UltraGridRow)
                Dim ConfirmationMessage As String

                For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In docList.SelectedRows
                    Sorted.Add(Row.Index, Row)
                Next

                If Sorted.Count > 1 Then
                    ConfirmationMessage = String.Format(CultureInfo.InvariantCulture, SharedSession.Session.Translate.GetText("SAVE_DOCUMENTS_CONFIRMATION"), Sorted.Count.ToString)
                Else
                    ConfirmationMessage = SharedSession.Session.Translate.GetText("SAVE_DOCUMENT_CONFIRMATION")
                End If

                Using export As New SyveZa.BatchFlow4.Controls.Export.frmExport(ConfirmationMessage, SharedSession.Session.Translate.GetText("SAVE"), Sorted.Values, False, True)

                    If export.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim filter As String
                        If export.ExportToZIP Then
                            filter = "ZIP|*.zip"
                        Else
                            filter = "PDF|*.pdf"
                        End If
                        Using file = New SaveFileDialog With {.Filter = filter}
                            If file.ShowDialog() = DialogResult.OK Then
                                If export.ExportToZIP Then
                                    ' FileMode.Create overwrites an existing file at the chosen
                                    ' path.
                                    Using f = New FileStream(file.FileName, FileMode.Create)
                                        f.Write(export.ZipResult, 0, export.ZipResult.Length)
                                    End Using
                                Else
                                    export.Result.SaveToFile(file.FileName)
                                End If

                                ' History is recorded only when the user confirms the save dialog.
                                ' Cancelling either dialog records nothing.
                                UpdateHistoryEvents(Sorted, HistoryEvent.DocumentSaved)
                            End If

                        End Using

                    End If
                End Using
            End If
            ' The grid is refreshed after every Save call, even when nothing was selected or a
            ' dialog was cancelled.
            RefreshDatagridView()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.Save: " & ex.Message, ex)
        End Try
    End Sub


#End Region

#Region "Funksjoner"

    ''' <summary>
    ''' Column widths are persisted by the document list itself.
    ''' </summary>
    Private Sub SaveColumns() Handles SaveColumnWidthToolStripMenuItem.Click
        docList.SaveColumns()
    End Sub

    Private Sub SortColumns() Handles btnSortcolumns.Click
        Try

            Using sorts As New frmEditFieldSort
                ' The sort editor is bound to the current menu item's view profile. A missing menu
                ' item surfaces as an exception reported by the Catch.
                sorts.Initialize(_CurrentMenuItem.ViewProfileName)
                sorts.ShowDialog(Me)
            End Using
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.SortColumns(): " + ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Spesialfunksjoner for forskjellige kunder"

    ''' <summary>
    ''' Calls p_Customers_Get_Connection with the current database's serial number and returns
    ''' OcrFolder from the first row of the first table. It returns "" when there is no dataset, no
    ''' table, no row or no such column.
    ''' </summary>
    Private Shared Function GetOCRFolder() As String
        Dim dsConnection As DataSet = SharedSession.Session.Invoices.ExecuteServerSp("p_Customers_Get_Connection", New List(Of QueryParameter) _
        From {
            New QueryParameter("SerialNumber", DbType.String, SharedSession.Session.Invoices.CurrentDatabase.Serialnumber)
        })
        If dsConnection IsNot Nothing AndAlso dsConnection.Tables.Count >= 1 AndAlso dsConnection.Tables.Item(0).Rows.Count >= 1 AndAlso dsConnection.Tables.Item(0).Columns.Contains("OcrFolder") Then
            Return dsConnection.Tables.Item(0).Rows(0).Item("OcrFolder").ToString
        End If

        Return ""

    End Function

    Private Sub ExecuteSearch(ByVal searchQuery As String)

        ' The limit is copied to the list before searching because the list does not read the
        ' up-down control itself. This path always passes True as Initial.
        docList.MaxListCount = Convert.ToInt32(NumericUpDown_Limit.Value)
        docList.Search(searchQuery, True)

    End Sub
#End Region

#Region "Laste"

    Private Sub Search(ByVal Where As String, ByVal Initial As Boolean)
        ' Same as ExecuteSearch, except the caller decides whether the search is an initial one.
        docList.MaxListCount = Convert.ToInt32(NumericUpDown_Limit.Value)
        docList.Search(Where, Initial)
    End Sub

    Private Sub SearchOld(ByVal Where As String, ByVal Initial As Boolean)
        If Initial = True Then
            Dim limit As Integer
            ' On an initial search the per-menu-item limit is restored from a user setting keyed
            ' by the menu Id in "N" format, upper-cased, with a default of "100". The value is
            ' clamped to the control's range, so a stored 5000 with a Maximum of 1000 becomes
            ' 1000. Tag is 0 while code sets the value and 1 afterwards.
            If Integer.TryParse(SharedSession.Session.UserSettings.GetSetting("DOCUMENT_LIMIT_" + _CurrentMenuItem.Id.ToString("N").ToUpperInvariant(), "100").Value, limit) Then
                Me.NumericUpDown_Limit.Tag = 0
                Me.NumericUpDown_Limit.Value = Math.Max(Me.NumericUpDown_Limit.Minimum, Math.Min(limit, Me.NumericUpDown_Limit.Maximum))
                Me.NumericUpDown_Limit.Tag = 1
            End If
        End If

        ' The trimmed copy only tests whether a user filter exists. The untrimmed Where is what
        ' goes into the query.
        Dim _Where As String = Where.Trim()
        Dim queryBuilder As New StringBuilder()
        ' Place correct additional columns in the grid view
        queryBuilder.Append("SELECT TOP ")
        ' Invariant formatting keeps the TOP value free of culture-specific separators.
        queryBuilder.Append(NumericUpDown_Limit.Value.ToString(CultureInfo.InvariantCulture))
        ' The approver columns count TransferLog rows with EventId 4 for the document, newest
        ' first. With no rows, both columns are ''. With one row, FirstApprover is that user and
        ' SecondApprover is ''. With two or more rows, SecondApprover is the newest user and
        ' FirstApprover is the second newest.
        queryBuilder.Append(" *, " &
            "(SELECT CASE (SELECT COUNT(1) FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id) WHEN 0 THEN '' WHEN 1 THEN (SELECT TOP 1 Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC) ELSE (SELECT Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC OFFSET 1 ROW FETCH NEXT 1 ROW ONLY) END) AS FirstApprover, " &
            "(SELECT CASE (SELECT COUNT(1) FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id) WHEN 0 THEN '' WHEN 1 THEN '' ELSE (SELECT TOP 1 Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC) END) AS SecondApprover, " &
            "STUFF((SELECT ', ' + UserLogin FROM Owners WHERE DocumentId = SubItem.Id ORDER BY UserLogin FOR XML PATH(''), TYPE).value('.', 'VARCHAR(MAX)'), 1, 2, '') AS Owners, " &
            "(SELECT COUNT(1) FROM Notes WHERE Regarding = SubItem.Id) AS Notes " &
            "FROM (")
        ' Add original query, with all filter and joins in it
        queryBuilder.Append(_CurrentMenuItem.QueryNoOrder)
        ' The correlated subqueries above refer to this SubItem alias. Owners joins the sorted
        ' UserLogin values with ", ", and STUFF strips the leading two characters, so "a" and "b"
        ' give "a, b". Notes counts the notes for each document.
        queryBuilder.Append(") AS SubItem")
        ' Add a user defined WHERE clauses if any
        If _Where.Length > 0 Then
            queryBuilder.Append(" WHERE (")
            queryBuilder.Append(Where)
            queryBuilder.Append(")")
        End If
        ' Finally order items by doc ID descending
        queryBuilder.Append(" ORDER BY DocId DESC")
        ' The final SQL is stored on the menu item, and the document list uses it when loading.
        _CurrentMenuItem.FilterQuery = queryBuilder.ToString()
        If Initial Then
            ' On an initial load, all rows are selected only when the query is identical to the
            ' previous one, as when the same filter is run again.
            Dim shouldSelectAll As Boolean = Last = _CurrentMenuItem.FilterQuery
            Last = _CurrentMenuItem.FilterQuery
            LastWhere = Where
            docList.loadMenuItem(_CurrentMenuItem, True, shouldSelectAll)
        Else
            ' A non-initial search reloads only when the query text changed; an identical filter
            ' does nothing.
            If Last <> _CurrentMenuItem.FilterQuery Then
                Last = _CurrentMenuItem.FilterQuery
                LastWhere = Where
                docList.loadDataset(False)
            End If
        End If

    End Sub

#End Region

#Region "DocListControl Utilities"
    ''' <summary>
    ''' A count of zero shows the no-document display and disables mail, print, save and merge. Any
    ''' other count enables all four, and ShowButtons runs in both cases.
    ''' </summary>
    Private Sub DocListLoaded(docListCount As Long)
        If docListCount = 0 Then
            DisplayNoDocument()
            ToolStripButton_Mail.Enabled = False
            ToolStripButton_Print.Enabled = False
            ToolStripButton_Save.Enabled = False
            ToolStripButton_Merge.Enabled = False
        Else
            ToolStripButton_Mail.Enabled = True
            ToolStripButton_Print.Enabled = True
            ToolStripButton_Save.Enabled = True
            ToolStripButton_Merge.Enabled = True
        End If
        ShowButtons()
    End Sub
#End Region
#Region "Designer"

#End Region

End Class
