' Wires the main toolbar's buttons to the shared session's invoice actions, translations and
' configuration. Initialize must run once before use: it subscribes to language, no-document and
' save-toggle events, hands the strip to the session, sets captions and applies the configured
' button visibility. The save button's enabled state and the session's SaveEnabled flag are always
' changed together, so they stay in step.
Imports Syveza

Public Class ctrlMainToolbar

#Region "Methods"

    ''' <summary>
    ''' Each call adds the event handlers again, so calling it twice makes every event run its
    ''' handler twice.
    ''' </summary>
    Public Sub Initialize()
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        AddHandler SharedSession.Session.Invoices.onDisplayNoDocument, AddressOf NoDocument
        AddHandler SharedSession.Session.Invoices.onDisableSaveButton, AddressOf ToggleSaveButton
        ' Publishing the strip lets other parts of the session reach the toolbar.
        SharedSession.Session.Toolbars.MainToolbar = ts
        SetCaptions()

        ' Both properties use the same flag, so a hidden button is also disabled.
        btnAddFiles.Visible = SharedSession.Session.Configuration.VisibleButtons.btnOpenFolder
        btnAddFiles.Enabled = SharedSession.Session.Configuration.VisibleButtons.btnOpenFolder
        btnScan.Visible = SharedSession.Session.Configuration.VisibleButtons.btnScan
        btnScan.Enabled = SharedSession.Session.Configuration.VisibleButtons.btnScan
    End Sub

#End Region

#Region "Functions"

    Private Sub SetCaptions()
        btnAddFiles.Text = SharedSession.Session.Translate.GetText("ADD_FILES")
        btnAddFiles.ToolTipText = SharedSession.Session.Translate.GetText("ADD_FILES")
        ' The shortcut hint is appended to the translated text and is not translated itself.
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE") & " (CTRL-S)"
        btnSave.ToolTipText = SharedSession.Session.Translate.GetText("SAVE") & " (CTRL-S)"
        btnScan.Text = SharedSession.Session.Translate.GetText("SCAN_DOC")
        btnNewRow.Text = SharedSession.Session.Translate.GetText("NEW_EMPTY_ROW")
    End Sub

    ''' <summary>
    ''' The meaning is inverted: True disables saving and False enables it, on both the button and
    ''' the session.
    ''' </summary>
    Private Sub ToggleSaveButton(ByVal Value As Boolean)
        If Value Then
            SharedSession.Session.Invoices.SaveEnabled = False
            btnSave.Enabled = False
        Else
            SharedSession.Session.Invoices.SaveEnabled = True
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub NoDocument()
        btnSave.Enabled = False
        SharedSession.Session.Invoices.SaveEnabled = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SharedSession.Session.Invoices.SaveRowNow()
    End Sub

    Private Sub btnAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFiles.Click
        dlgFile.Title = SharedSession.Session.Translate.GetText("ADD_FILES")
        ' The translated text is used directly as the dialog filter, so it must be in the file
        ' dialog's description|pattern form.
        dlgFile.Filter = SharedSession.Session.Translate.GetText("OPEN_FILE_FILTER")
        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SharedSession.Session.Invoices.ImportNewFiles(dlgFile.FileNames)
        End If
        ' This runs even when the dialog is cancelled, so the menu tree reloads after every click.
        SharedSession.Session.Invoices.ForceReloadMenuTreeItem()
    End Sub

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        Dim w As New frmWIA
        w.ScanNow()
    End Sub

    Private Sub btnNewRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewRow.Click
        SharedSession.Session.Invoices.NewEmptyRow()
    End Sub

#End Region

End Class
