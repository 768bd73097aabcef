' A user control that lists the files attached to one invoice and lets the user open, add, drop,
' delete and rename them. Initialize binds it to an invoice id and subscribes to the session's
' language and attachment events. LoadFiles refills the list from the session's document store and
' raises onFileCount, and the add, drop and delete paths all finish by calling it again. Each list
' item carries its Entities.Document in Tag, and the open, delete and rename code reads it back
' from there. Disposal detaches both event handlers so the shared session's events stop reaching
' this control.
Imports Syveza

Public Class ctrlFilesInvoices
    ''' <summary>
    ''' Id of the invoice being shown; it is the folder key for GetDocumentsInFolder and the target
    ''' of imports and history events.
    ''' </summary>
    Dim _DocumentId As System.Guid

    Public Sub Initialize(DocumentId As Guid)
        ' Removing before adding leaves exactly one subscription per event even when Initialize
        ' runs repeatedly, since RemoveHandler on an unattached handler does nothing.
        RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        RemoveHandler SharedSession.Session.Invoices.AttachmentAdded, AddressOf LoadFiles
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        AddHandler SharedSession.Session.Invoices.AttachmentAdded, AddressOf LoadFiles

        ' The list and buttons are refreshed only when the id changes; a repeat call with the same
        ' id keeps them and only re-attaches the handlers.
        If _DocumentId <> DocumentId Then
            _DocumentId = DocumentId
            SetCaptions()
            LoadFiles()
            ' The cloud upload button shows only when the TRAVEL configuration value is exactly
            ' "1".
            If SharedSession.Session.Configuration.GetKeyValue("TRAVEL") <> "1" Then
                btnUploadFile.Visible = False
            Else
                btnUploadFile.Visible = True
            End If
            If SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute Then
                btnAddFile.Enabled = False
            Else
                btnAddFile.Enabled = True
            End If
            ' A reload leaves nothing selected, so delete and rename start disabled until
            ' lw_SelectedIndexChanged re-evaluates them.
            btnDelete.Enabled = False
            btnRename.Enabled = False
        End If
    End Sub

    Private Sub ctrlFilesInvoices_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        RemoveHandler SharedSession.Session.Invoices.AttachmentAdded, AddressOf LoadFiles
    End Sub

    ''' <summary>
    ''' Empties the list and disables every file action; the stored invoice id is kept.
    ''' </summary>
    Public Sub ClearData()
        btnAddFile.Enabled = False
        lw.Items.Clear()
        btnDelete.Enabled = False
        btnRename.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on every onLanguageChanged so the captions follow a language switch.
    ''' </summary>
    Private Sub SetCaptions()
        colFilename.Text = SharedSession.Session.Translate.GetText("FILENAME")
        btnRename.Text = SharedSession.Session.Translate.GetText("RENAME")
        btnDelete.Text = SharedSession.Session.Translate.GetText("REMOVE")
        btnUploadFile.Text = SharedSession.Session.Translate.GetText("ADD")
    End Sub

    Private Sub btnAddFile_Click(sender As Object, e As EventArgs) Handles btnAddFile.Click
        AddFile()
    End Sub

    Private Sub AddFile()
        ' All selected FileNames are imported, but the existence check and the history entry use
        ' FileName, the first selected file.
        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            If System.IO.File.Exists(dlgFile.FileName) Then
                SharedSession.Session.Invoices.ImportNewFiles(dlgFile.FileNames, False, _DocumentId)
                SharedSession.Session.Flow.AddHistoryEvent(_DocumentId, HistoryEvent.DOCUMENT_ADDITIONALINFORMATION,
                    System.IO.Path.GetFileName(dlgFile.FileName))
            End If

            ' Reloads whenever the dialog was confirmed, even if nothing was imported.
            LoadFiles()
        End If
    End Sub

    Private Sub LoadFiles()
        Dim lwItem As ListViewItem

        lw.Items.Clear()
        Dim files As List(Of Entities.Document) = SharedSession.Session.Documents.GetDocumentsInFolder(_DocumentId, True)
        If files.Count > 0 Then
            For Each f As Entities.Document In files

                ' The item shows the original filename, and Tag holds the document for later
                ' actions.
                lwItem = lw.Items.Add(f.OrgFilename)
                lwItem.Tag = f
                lwItem.ImageIndex = 0
                lwItem.StateImageIndex = 0
            Next
        End If

        ' Reports the item count after every reload, including 0 for an empty folder.
        RaiseEvent onFileCount(lw.Items.Count)
    End Sub

    Public Event onFileCount(Count As Integer)

    Private Sub lw_DoubleClick(sender As Object, e As EventArgs) Handles lw.DoubleClick
        OpenSelected()
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Return Then OpenSelected()
    End Sub

    ''' <summary>
    ''' Opens only the first selected item, after EnsureDownload, using the shell's associated
    ''' program for the local read-only path; any failure is shown in a message box instead of being
    ''' thrown.
    ''' </summary>
    Private Sub OpenSelected()
        If lw.Items.Count = 0 Then Exit Sub
        If lw.SelectedItems.Count = 0 Then Exit Sub

        Try
            Dim doc As Entities.Document
            doc = lw.SelectedItems.Item(0).Tag
            doc.EnsureDownload()
            System.Diagnostics.Process.Start(doc.LocalReadonlyFilePath)
        Catch ex As Exception
            MessageBox.Show("Could not open file():" & ex.Message)
        End Try
    End Sub

    Private Sub lw_DragDrop(sender As Object, e As DragEventArgs) Handles lw.DragDrop
        ' lw_DragEnter always signals Copy, so a read-only user is refused only here, when the
        ' drop arrives.
        If CBool(SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute) Then Exit Sub
        Dim files As New List(Of Syveza.BFOnline.Library.FileInformationClass)
        files = Syveza.BFOnline.Library.DragDropHandlerClass.GetFilesFromDragDrop(e)
        SharedSession.Session.Invoices.ImportNewByteFiles(files, False, _DocumentId)
        LoadFiles()
    End Sub

    Private Sub lw_DragEnter(sender As Object, e As DragEventArgs) Handles lw.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub lw_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lw.ItemDrag
        lw.DoDragDrop(lw.SelectedItems, DragDropEffects.Move)
    End Sub

    Private Sub btnUploadFile_Click(sender As Object, e As EventArgs) Handles btnUploadFile.Click
        ' The Using block disposes the form once its dialog closes, and the dialog is shown only
        ' when Init returns True.
        Using myForm As New Syveza.BatchFlow4.Controls.Travel.frmCloudStorage
            If myForm.Init() Then
                myForm.ShowDialog()
            End If
        End Using
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        Dim myList As ListView
        myList = CType(sender, ListView)

        ' Delete needs write access, at least one selection and an invoice flowstatus below 2;
        ' flowstatus 1 with two items selected enables it, flowstatus 2 disables it. With And
        ' rather than AndAlso, CurrentRow is read even when nothing is selected.
        If SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute = False And myList.SelectedItems.Count > 0 _
            And CInt(SharedSession.Session.Invoices.CurrentRow("flowstatus")) < 2 Then
            btnDelete.Enabled = True
        Else
            btnDelete.Enabled = False
        End If

        ' Rename needs exactly one selected item and ignores flowstatus.
        If SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute = False And myList.SelectedItems.Count = 1 Then
            btnRename.Enabled = True
        Else
            btnRename.Enabled = False
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' Selection and READONLY are checked again at click time; flowstatus is not.
        If lw.SelectedItems.Count > 0 And Not SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("CONFIRM_DELETE"), SharedSession.Session.Translate.GetText("DELETE"),
                                MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                Dim ErrorString As New System.Text.StringBuilder
                Dim lwItem As ListViewItem
                For Each lwItem In lw.SelectedItems
                    Dim doc As Entities.Document
                    doc = CType(lwItem.Tag, Entities.Document)

                    ' Only the uploader may delete a file. Uploader is trimmed and lowercased,
                    ' then matched against the current user's Id or login, so " Admin " matches
                    ' the login "admin".
                    Select Case doc.Uploader.ToLower.Trim
                        Case SharedSession.Session.Users.CurrentUser.Id.ToString.ToLower.Trim, SharedSession.Session.Users.CurrentUser.UserLogin.ToString.ToLower.Trim
                            ' The history entry is written only when RemoveDocument returns True;
                            ' a False result adds no entry and no warning.
                            If SharedSession.Session.Documents.RemoveDocument(doc.Id) Then
                                SharedSession.Session.Flow.AddHistoryEvent(_DocumentId, HistoryEvent.REMOVE_ADDITIONAL_INFORMATION,
                                    System.IO.Path.GetFileName(doc.OrgFilename) & " Deleted")
                            End If
                        Case Else
                            ' Each file the user does not own adds one translated warning line
                            ' holding the item text, and all of them are shown together after the
                            ' loop.
                            ErrorString.AppendFormat(System.Globalization.CultureInfo.CurrentCulture,
                                SharedSession.Session.Translate.GetText("DELETE_FILE_NOT_OWNER"), lwItem.Text)
                            ErrorString.AppendLine()
                    End Select
                Next

                If ErrorString.Length > 0 Then
                    MessageBox.Show(ErrorString.ToString(), SharedSession.Session.Translate.GetText("WARNINGS"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Reloads so removed items disappear and onFileCount reports the new count.
                LoadFiles()
            End If
        End If
    End Sub

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If lw.SelectedItems.Count = 1 Then
            ' Starts in-place editing; the typed name is handled in lw_AfterLabelEdit.
            lw.SelectedItems(0).BeginEdit()
        End If
    End Sub

    Private Sub lw_AfterLabelEdit(sender As Object, e As LabelEditEventArgs) Handles lw.AfterLabelEdit
        ' Label is Nothing when the edit is cancelled, and blank names are ignored.
        ' The typed text is never kept as is; the item shows the stored name.
        e.CancelEdit = True
        If CBool(SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute) Then Exit Sub
        If Not String.IsNullOrWhiteSpace(e.Label) Then
            Dim doc As Syveza.Entities.Document
            doc = CType(lw.SelectedItems(0).Tag, Syveza.Entities.Document)

            ' Trims the name and replaces each invalid filename character with an underscore, so
            ' "a:b.pdf" becomes "a_b.pdf".
            Dim cleanedFilename As String = e.Label.Trim()
            For Each invalid As Char In System.IO.Path.GetInvalidFileNameChars()
                cleanedFilename = cleanedFilename.Replace(invalid, "_")
            Next

            If SharedSession.Session.Documents.ChangeFilename(doc, cleanedFilename) Then
                ' The text is set by hand because CancelEdit discards the typed label, so the item
                ' shows the cleaned name only after ChangeFilename succeeds.
                lw.Items(e.Item).Text = cleanedFilename
                ' Records doc.OrgFilename's file part and the cleaned name joined by an arrow.
                SharedSession.Session.Flow.AddHistoryEvent(_DocumentId, HistoryEvent.CHANGE_FILENAME,
                                                           String.Format("{0} → {1}", System.IO.Path.GetFileName(doc.OrgFilename), cleanedFilename))
            End If
        End If
    End Sub
End Class
