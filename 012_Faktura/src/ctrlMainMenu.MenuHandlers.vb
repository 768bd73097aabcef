' Wires the main menu and toolbar of the invoice client to the rest of the application. Each click
' handler opens a dialog form, calls into the shared Session services, or raises SetFocusedControl
' so the hosting form can move focus. SetCaptions fills the menu captions from the session
' translator and then calls SetupUpdates, so it relies on Session.Translate being available.
' Several handlers that change invoice data finish by asking Session.Invoices to reload its list
' or menu tree so the views show the change. The worker-window pair shares the _WorkerForm field
' across threads, and the last region exposes the values an updater reads through IAppUpdatable.
Imports System.Data.SqlClient
Imports Syveza.SharedSession
Imports Syveza.Invoices.FacturaLibrary
Imports Syveza.BFOnline.Library
Imports Syveza.Entities
Imports Syveza.Repositories
Imports Syveza.SharedInterfaces
Imports System.Diagnostics
Imports Syveza.BatchFlow.View.Accounting
Imports HTMLGUI
Imports System.Reflection
Imports Syveza.BatchFlow4.Updater
Imports SyveZa.BatchFlow4.Controls.VendorCustomFields

Partial Public Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl
    Implements IAppUpdatable

    ''' <summary>The session's translator, which the captions below are read from.</summary>
    Private ReadOnly Property Translate As Syveza.Translate
        Get
            ' Read from Session on every access rather than cached, so a translator swapped in by
            ' the session is the one used by the next SetCaptions call.
            Return Session.Translate
        End Get
    End Property

    ''' <summary>
    ''' Sets each menu and toolbar caption from a translation key, then hands over to SetupUpdates.
    ''' </summary>
    Private Sub SetCaptions()
        ' One Try covers every assignment, so a failing lookup stops the remaining captions and
        ' skips SetupUpdates. The error is reported with the method name prefixed instead of being
        ' thrown to the caller.
        Try
            FilerToolStripMenuItem.Text = Translate.GetText("FILES")
            btnLanguage.Text = Translate.GetText("LANGUAGE")
            AfslutToolStripMenuItem.Text = Translate.GetText("QUIT_APP")
            btnAdministration.Text = Translate.GetText("ADMINISTRATION")
            btnUsers.Text = Translate.GetText("USERS")
            btnTranslate.Text = Translate.GetText("TRANSLATE")
            btnChangeLogin.Text = Translate.GetText("CHANGE_DB")
            btnScan.Text = Translate.GetText("SCAN_DOC")
            btnAddFiles.Text = Translate.GetText("ADD_FILES")
            btnRefresh.Text = Translate.GetText("REFRESH")
            btnSave.Text = Translate.GetText("SAVE")
            BtnCreditors.Text = Translate.GetText("CREDITORS")
            btnAddCreditor.Text = Translate.GetText("ADD")
            btnSearchCreditor.Text = Translate.GetText("SEARCH")
            ' Shares the SEARCH key with the creditor search item, so both show the same text.
            btnSearch.Text = Translate.GetText("SEARCH")
            btnDocuments.Text = Translate.GetText("DOCUMENTS")
            ToolStripMenuItem_Help.Text = Translate.GetText("HELP")
            ' The ellipsis is appended outside the translation, marking items that open a further
            ' window.
            ToolStripMenuItem_Manuals.Text = Translate.GetText("MANUALS") & "..."
            ToolStripMenuItem_Overview.Text = Translate.GetText("DOCUMENT_OVERVIEW") & "..."
            ToolStripMenuItem_RemoteSupport.Text = Translate.GetText("REMOTE_SUPPORT") & "..."
            btnNotifications.Text = Translate.GetText("NOTIFICATIONS")
            BtnCurrency.Text = Translate.GetText("CURRENCY_CALC")
            BtnTools.Text = Translate.GetText("TOOLS")
            btnWinCalc.Text = Translate.GetText("CALCULATOR")
            btnFlowEditor.Text = Translate.GetText("STEPFLOW_EDITOR")
            UserGroupsToolStripMenuItem1.Text = Translate.GetText("GROUPS")
            btnSecurity.Text = Translate.GetText("SECURITY")
            btnFlowStatus.Text = Translate.GetText("FLOWSTATUS")
            btnAdvanced.Text = Translate.GetText("ADVANCED")
            BtnResetItem.Text = Translate.GetText("RESETITEM")
            DubletterToolStripMenuItem.Text = Translate.GetText("DUBLICATED")

            btnTemplates.Text = Translate.GetText("TEMPLATES_MENU")
            btnTemplatesAdd.Text = Translate.GetText("TEMPLATES_ADD_MENU")
            btnTemplatesSearch.Text = Translate.GetText("TEMPLATES_SEARCH_MENU")

            BestilRapport.Text = Translate.GetText("EXCELREPORT_TITLE")
            SplitInvoices.Text = Translate.GetText("SPLIT_INVOICE_TITLE")
            ChnageLoadDateToolStripMenuItem.Text = Translate.GetText("Date_Delimiter")

            OutOfOfficeToolStripMenuItem.Text = Translate.GetText("OUTOFOFFICE")
            ' Same key as the item above, so both out-of-office entries read alike.
            OutOfOfficeOverviewToolStripMenuItem.Text = Translate.GetText("OUTOFOFFICE")
            CaptureSetupToolStripMenuItem.Text = Translate.GetText("TRAVEL_CAPTURE_SETUP")
            btnPleoUpload.Text = Translate.GetText("PLEO_UPLOAD_BTN")
            btnNovemberFirst.Text = Translate.GetText("PAYMENT_NOVEMBERFIRST")
            NovemberFirstAdministrationToolStripMenuItem.Text = Translate.GetText("NOVEMBERFIRST_ADMINISTRATION")

            CustomerInformationToolStripMenuItem.Text = Translate.GetText("CUSTOMER_INFORMATION")

            PeriodeLukDatoToolStripMenuItem.Text = Translate.GetText("CLOSEDPERIODE_MENU")

            NewsletterToolStripMenuItem.Text = Translate.GetText("NEWSLETTER")
            FeedbackToolStripMenuItem.Text = Translate.GetText("FEEDBACK")

            MatchAdministrationToolstripMenuItem.Text = Translate.GetText("MATCH_ADMINISTRATION")

            ' Reached only when every caption above was set without an exception.
            SetupUpdates()
        Catch ex As Exception
            Session.Exceptions.Report("MainMenu.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The argument is the inverse of the resulting state: True disables Save and False enables it.
    ''' </summary>
    Private Sub ToggleSaveButton(Disable As Boolean)
        If Disable Then
            btnSave.Enabled = False
        Else
            btnSave.Enabled = True
        End If
    End Sub

#Region "Menu handlers"
    Private Sub AfslutToolStripMenuItem_Click(ByVal Sender As Object, ByVal Argument As System.EventArgs) Handles AfslutToolStripMenuItem.Click
        ' Exits the whole application, not only the form hosting this control.
        Application.Exit()
    End Sub

    Private Sub btnLanguage_Click(sender As System.Object, e As System.EventArgs) Handles btnLanguage.Click
        Dim frm = New Syveza.BFOnline.Controls.frmSelectLanguage()
        frm.ShowDialog(Me)
    End Sub

    Private Sub btnTranslate_Click(sender As System.Object, e As System.EventArgs) Handles btnTranslate.Click
        Dim frm = New Syveza.BFOnline.Controls.frmTranslateAllLanguages
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub
#End Region

    Private Sub LoginToolStripMenuItem_Click(Sender As System.Object, e As System.EventArgs) Handles btnChangeLogin.Click
        ' Changing database is done by logging the current session out through the invoice
        ' service.
        Session.Invoices.Logout()
    End Sub

    ''' <summary>
    ''' Asks for files, uploads them and refreshes the menu tree. Archive databases first pass the
    ''' chosen names through an import dialog, which decides the final list and whether the source
    ''' files are deleted. Other database types upload the file dialog's names directly.
    ''' </summary>
    Private Sub btnAddFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnAddFiles.Click
        dlgFile.Title = Translate.GetText("ADD_FILES")
        ' Filter entries come in description|pattern pairs, giving three choices: PDF, TIF and all
        ' files.
        dlgFile.Filter = "PDF files|*.pdf|TIF files|*.tif|All files|*.*"
        If dlgFile.ShowDialog(Me) = DialogResult.OK Then
            If Session.Configuration.DatabaseType = Syveza.DatabaseType.Archive Then
                Dim frm As New frmDocumentImport
                frm.Initialize(dlgFile.FileNames)
                ' Cancelling the import dialog uploads nothing, yet the menu tree is still
                ' reloaded below because the file dialog itself was confirmed.
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    Session.Documents.UploadFiles(frm.Files, Guid.Empty)
                    If frm.DeleteFilesAfterImport Then
                        For Each file In frm.Files
                            ' Each delete is attempted on its own and failures are ignored. A
                            ' locked or missing file is left in place without stopping the other
                            ' deletes or undoing the upload.
                            Try
                                IO.File.Delete(file)
                            Catch ex As Exception
                            End Try
                        Next
                    End If
                End If
            Else
                Session.Documents.UploadFiles(dlgFile.FileNames, Guid.Empty)
            End If
            ' Runs for both database types, so newly uploaded documents show in the tree.
            Session.Invoices.ForceReloadMenuTreeItem()
        End If
    End Sub

#Region "Worker window"
    ''' <summary>
    ''' Stores the form in _WorkerForm before ShowDialog, which blocks this thread until the form
    ''' closes. Killworker, called from elsewhere, reaches and closes the window through that field.
    ''' </summary>
    Private Sub ShowWorker()
        Dim frm As New frmWorking
        _WorkerForm = frm
        frm.Initialize()
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes and disposes the worker window and clears the field. When called from a thread other
    ''' than the one owning the form, it re-invokes itself on the owning thread through the
    ''' dlgCloseWorkerWindow delegate, because a form may only be closed on its own UI thread. A
    ''' Nothing field makes the call do nothing.
    ''' </summary>
    Private Sub Killworker()
        If _WorkerForm IsNot Nothing Then
            If _WorkerForm.InvokeRequired Then
                Dim d As New dlgCloseWorkerWindow(AddressOf Killworker)
                Me._WorkerForm.Invoke(d)
            Else
                Me._WorkerForm.Close()
                Me._WorkerForm.Dispose()
                ' Cleared after disposal, so a second Killworker call finds nothing to close.
                Me._WorkerForm = Nothing
            End If
        End If
    End Sub
#End Region

    Private Sub btnScan_Click(sender As System.Object, e As System.EventArgs) Handles btnScan.Click
        ' ScanNow is called on a new instance without this handler showing the form.
        Dim w As New frmWIA
        w.ScanNow()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Session.Invoices.SaveRowNow()
    End Sub

    Private Sub btnAddCreditor_Click(sender As System.Object, e As System.EventArgs) Handles btnAddCreditor.Click
        ' The CREDITORS permission is cast to AccessProfile and its Write flag checked. Without
        ' Write the click does nothing and no message is shown.
        If Not CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Write Then Return
        ' The form is initialised with a new, empty CreditorInfo rather than an existing creditor.
        Dim creditor As New Syveza.BFOnline.Library.DTO.CreditorInfo
        Dim frmCreditor As New BFOnline.Creditor.CreditorForm
        frmCreditor.Initialize(creditor)
        frmCreditor.ShowDialog()
    End Sub

    Private Sub btnSearchCreditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchCreditor.Click
        ' Searching needs only Read on the same permission; lacking it, the click silently
        ' returns.
        If Not CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Read Then Return
        Dim frm As New BFOnline.Creditor.CreditorsForm
        frm.Initialize(False, "")
        frm.ShowDialog(Me)
    End Sub

    Private Sub NextItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        ' True moves to the next row; the previous-item handler below passes False.
        Session.Invoices.ChangeRow(True)
    End Sub

    Private Sub PreviousItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Session.Invoices.ChangeRow(False)
    End Sub

    Private Sub ShortCutTreeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim frm As New frmShortcutTree
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub DetatchToolStripMenuItem_Click(ByVal Sender As Object, ByVal Argument As System.EventArgs)
        ' Static keeps one form instance across clicks. Each click initialises it again, loads the
        ' current row's document and shows the form non-modally.
        Static Done As New frmDetatchedDocument
        Done.Initialize()
        Session.Invoices.ShowDocument(Session.Invoices.CurrentRowId)
        Done.Show()
    End Sub

#Region "Toolbar button actions"
    Private Sub btnChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Using disposes the password form as soon as the dialog closes.
        Using frm As New Syveza.BFOnline.Controls.frmChangePassword(False)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BtnCurrency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCurrency.Click
        Dim frm As New frmExchangeCodes
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub WindowCalcToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWinCalc.Click
        ' Starts the system calculator as a separate process; nothing waits for it or tracks it.
        Process.Start("calc.exe")
    End Sub

    Private Sub btnFlowEditor_Click(sender As System.Object, e As System.EventArgs) Handles btnFlowEditor.Click
        Dim frm As New Syveza.BFOnline.Controls.frmEditStepFlowProfiles
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub DerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DerToolStripMenuItem.Click
        ' Reports a fixed exception through the normal reporter, exercising the error-reporting
        ' path without a real failure.
        Dim e1 As New Exception("This is a test error message")
        Session.Exceptions.Report("Test Error", e1)
    End Sub

    Private Sub DebugMessagesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DebugMessagesToolStripMenuItem.Click
        ' Shown non-modally, so each click opens another independent debug window.
        Dim frm As New frmDebug
        frm.Activate()
        frm.Initialize()
        frm.Show()
    End Sub

    Private Sub SHowgaudioMenuToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SHowgaudioMenuToolStripMenuItem.Click
        Dim Frm As New frmAdminPassword
        ' Only a Yes result reveals the support menu and the administration button. Any other
        ' result hides the support menu again but leaves the administration button as it was.
        Dim RetVal As DialogResult = Frm.ShowDialog()
        If RetVal = DialogResult.Yes Then
            mnuSyveza.Visible = True
            btnAdministration.Visible = True
        Else
            mnuSyveza.Visible = False
        End If
    End Sub

#End Region

    Private Sub btnUsers_Click_1(sender As System.Object, e As System.EventArgs) Handles btnUsers.Click
        Dim frm As New Syveza.BFOnline.Controls.frmUsers
        frm.ShowDialog(Me)
    End Sub

    Private Sub UserGroupsToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles UserGroupsToolStripMenuItem1.Click
        Dim frm As New Syveza.BFOnline.Controls.frmEditUserGroups
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

#Region "Administration functionality"
    Private Sub FeaturesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FeaturesToolStripMenuItem.Click
        Dim frm As New frmAdminFeatures
        frm.ShowDialog(Me)
    End Sub

    Private Sub ObjAccessToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ObjAccessToolStripMenuItem.Click
        ' Reloads the permission set that the GetPermission checks elsewhere in this control read.
        Session.AccessControl.Permissions.LoadPermissions()
    End Sub

    Private Sub btnFlowStatus_Click(sender As System.Object, e As System.EventArgs) Handles btnFlowStatus.Click
    End Sub

    Private Sub TruncateDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TruncateDataToolStripMenuItem.Click
        Dim frm As New frmClearData
        frm.ShowDialog(Me)
    End Sub

    Private Sub BtnResetItem_Click(sender As System.Object, e As System.EventArgs) Handles BtnResetItem.Click
        ' Opens the same form as the ResetItemToolStripMenuItem handler further down.
        Dim frm As New frmResetItem
        frm.ShowDialog(Me)
    End Sub
#End Region

    Private Sub ReportsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReportsToolStripMenuItem.Click
        Dim frm As New Syveza.BFOnline.Controls.frmReportsList
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub JobsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles JobsToolStripMenuItem.Click
        Dim frmJobs As New Syveza.BFOnline.Controls.frmJobs
        frmJobs.Initialize()
        frmJobs.ShowDialog(Me)
    End Sub

    Private Sub SendMessageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SendMessageToolStripMenuItem.Click
        ' Sends a fixed subject and body with the current user as both sender and sole receiver.
        Dim Message As New MessageBody(Session)
        Message.Body = "Her står der noget i body"
        Message.SenderId = Session.Users.CurrentUser.Id
        Message.Subject = "Subjektet på den her besked"
        Dim RecieverList As New List(Of Syveza.BFOnline.Library.DTO.CompanyUser)
        RecieverList.Add(Session.Users.CurrentUser)
        Session.Messages.Send(Message, RecieverList)
    End Sub

    Private Sub BrowseDocumentsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BrowseDocumentsToolStripMenuItem.Click

    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditToolStripMenuItem.Click

        Dim frm As New frmEditcolumnsProfiles
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub DbExplorerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DbExplorerToolStripMenuItem.Click
        ' Opened non-modally with Show, so the explorer stays usable alongside the main window.
        Dim frm As New frmDbExplorer
        frm.Initialize()
        frm.Show()
    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConfigurationToolStripMenuItem.Click

        Dim frm As New frmEditConfiguration
        ' True here and False in the support-menu handler below open the same configuration form
        ' with different initialisation.
        frm.Initialize(True)
        frm.ShowDialog(Me)
    End Sub

    Private Sub TestToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TestToolStripMenuItem.Click
        ' Looks up a creditor by the domain of a fixed address. It shows the creditor's name, or
        ' the literal text Nothing when no creditor matches.
        Dim cred As Creditor
        cred = Session.Creditors.GetByInvoiceEmailDomain("someone@vendor.example")
        If cred Is Nothing Then
            MsgBox("Nothing")
        Else
            MsgBox(cred.Name)
        End If
    End Sub

    Private Sub GlobalUserAddToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GlobalUserAddToolStripMenuItem.Click

        Dim frmGlobalUser As New Syveza.BFOnline.Controls.frmGlobalUserAdd
        frmGlobalUser.ShowDialog(Me)
    End Sub
    Private Sub Pop3ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Pop3ToolStripMenuItem.Click
        Dim frm As New frmPop3Servers
        frm.Initialize()
        frm.ShowDialog(Me)

    End Sub

    Private Sub InvoiceGrafToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InvoiceGrafToolStripMenuItem.Click
        Dim frm As New frmInvoicesFakturaer
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub DubletterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DubletterToolStripMenuItem.Click
        Dim frm As New frmInvoiceDubletter
        frm.Initialize()
        ' The list is reloaded only when the duplicates dialog ends with OK; cancelling leaves it
        ' as is.
        If frm.ShowDialog(Me) = DialogResult.OK Then
            Session.Invoices.FireonReloadCurrentList()
        End If

    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' Reloads only the current list; unlike a successful upload, it does not reload the tree
        ' row counts.
        Session.Invoices.FireonReloadCurrentList()
    End Sub

    Private Sub AddToArchiveToolStripMenuItem_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles AddToArchiveToolStripMenuItem.Click
        Dim frm As New frmJalneraArchive
        frm.ShowDialog(Me)
        Return
    End Sub

    Private Sub EditColumnsToolStripMenuItem_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles EditColumnsToolStripMenuItem.Click
        Dim frm As New frmEditColumns
        frm.ShowDialog(Me)
    End Sub

    Private Sub ResetItemToolStripMenuItem_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles ResetItemToolStripMenuItem.Click
        Dim frm As New frmResetItem
        frm.ShowDialog(Me)
    End Sub

    Private Sub IntegrationLogToolStripMenuItem_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles IntegrationLogToolStripMenuItem.Click
        Dim frm As New frmIntegrationLog
        frm.Activate()
        frm.ShowDialog(Me)
    End Sub

    Private Sub AcceptToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AcceptToolStripMenuItem.Click
    End Sub

    Private Sub ShowTemplatesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowTemplatesToolStripMenuItem.Click
        Dim frm As New SyveZa.BFOnline.AccountingTemplate.frmAccountingTemplate
        frm.Activate()
        ' The template to show is fixed by this Guid; no user choice is involved.
        Dim templateId As New Guid("d0950089-988d-42bb-b5c8-ab03d79433c5")
        frm.Initialize(templateId)
        frm.ShowDialog(Me)

    End Sub
    Private Sub mnuSyvezaSupportConfiguration_Click(sender As Object, e As System.EventArgs) Handles mnuSyvezaSupportConfiguration.Click
        Dim frm As New frmEditConfiguration
        frm.Initialize(False)
        frm.ShowDialog(Me)

    End Sub

    Private Sub mnuSyvezaSupportEditColProf_Click(sender As Object, e As System.EventArgs) Handles mnuSyvezaSupportEditColProf.Click
        Dim frm As New frmEditcolumnsProfiles
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    Private Sub btnTemplatesAdd_Click(sender As Object, e As System.EventArgs) Handles btnTemplatesAdd.Click
        ' Passes a new template object bound to the session instead of an Id, so the form starts
        ' from a fresh template.
        Dim tpl As New Syveza.Entities.AccountingTemplate(Session)
        Dim frm As New SyveZa.BFOnline.AccountingTemplate.frmAccountingTemplate
        frm.Initialize(tpl)
        frm.ShowDialog(Me)
    End Sub

    Private Sub btnTemplatesSearch_Click(sender As Object, e As System.EventArgs) Handles btnTemplatesSearch.Click
        Dim frm As New SyveZa.BFOnline.AccountingTemplate.frmAccountingTemplates
        frm.Initialize(False, "")
        Dim tmp As Syveza.Entities.AccountingTemplate = Nothing
        frm.ShowDialog(Me)
    End Sub

    Private Sub EditListFieldsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditListFieldsToolStripMenuItem.Click
        Dim frm As New frmEditListFields
        frm.Initialize()
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Handles SplitInvoices.Click, whatever the method name suggests.
    ''' </summary>
    Private Sub FilmiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SplitInvoices.Click
        Dim frm As New Syveza.BFOnline.Controls.frmShowSplitInvoices
        frm.ShowDialog()
    End Sub




    Private Sub ChnageLoadDateToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ChnageLoadDateToolStripMenuItem.Click
        Dim frm As New frmSetFromInvoiceDate
        frm.ShowDialog()
    End Sub

    Private Sub SendLogfileToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SendLogfileToolStripMenuItem.Click
        Session.Logging.SendLogFile()
    End Sub
    Private Sub OutOfOfficeToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles OutOfOfficeToolStripMenuItem.Click
    End Sub

    Private Sub OutOfOfficeOverviewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OutOfOfficeOverviewToolStripMenuItem.Click
        Dim frm As New SyveZa.BatchFlow4.Controls.OutOfOffice.Forms.frmOutOfOfficeUserOverview
        frm.ShowDialog()
    End Sub

    Private Sub ManuelFlowToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManuelFlowToolStripMenuItem.Click
        Dim frm As New SyveZa.BatchFlow4.Controls.ManuelFlow.Forms.frmManuelFlowEdit
        frm.ShowDialog()
    End Sub

    Private Sub CloudStorageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloudStorageToolStripMenuItem.Click
        Dim frm As New SyveZa.BatchFlow4.Controls.Travel.frmCloudStorage
        frm.Init()
        frm.ShowDialog()
    End Sub

    Private Sub CaptureSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CaptureSetupToolStripMenuItem.Click
        Dim frm As New SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Forms.frmCaptureSetup
        frm.ShowDialog()
    End Sub

    Private Sub OpenSearchWindow(owner As IWin32Window)
        Dim frm As New frmSearchWindow
        frm.ShowDialog(owner)
        Return

    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Advanced search opens only when the configuration key holds exactly the string 1. Any
        ' other value, empty included, makes the button do nothing.
        If Session.Configuration.GetKeyValue("AdvFieldSearch_Use") = "1" Then
            OpenSearchWindow(Me)
        End If

    End Sub

    Private Sub BtnPleoUpload_Click(sender As Object, e As EventArgs) Handles btnPleoUpload.Click
        ' The upload helper is static and reads its session from Ses, so this assignment must come
        ' before the upload call.
        SyveZa.BatchFlow4.Controls.Pleo.PleoUpload.Ses = Session
        ' The returned string is a translation key. An empty string means there is nothing to
        ' report; otherwise it names the message shown below.
        Dim retStr = SyveZa.BatchFlow4.Controls.Pleo.PleoUpload.UploadPleoFileWithDialog()
        If retStr.Length > 0 Then
            Dim txt As String = Session.Translate.GetText(retStr)
            System.Windows.Forms.MessageBox.Show(txt, Session.Translate.GetText("PLEO_UPLOAD"), MessageBoxButtons.OK)
            ' Compared in upper case, so the success key matches whatever its casing. Only on
            ' success are the tree row counts and then the current list reloaded, so the new items
            ' appear in both.
            If retStr.ToUpper() = "PLEO_UPLOAD_SUCCESS" Then
                Session.Invoices.ReloadTreeMenuRowCounts()
                Session.Invoices.FireonReloadCurrentList()
            End If
        End If
    End Sub

    Private Sub BtnNovemberFirst_Click(sender As Object, e As EventArgs) Handles btnNovemberFirst.Click
        Dim frm = New SyveZa.BatchFlow4.Controls.NovemberFirst.Forms.frmPayments
        frm.ShowDialog()
    End Sub

    Private Sub NovemberFirstAdministrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NovemberFirstAdministrationToolStripMenuItem.Click
        Dim frm = New SyveZa.BatchFlow4.Controls.NovemberFirst.Forms.frmNovemberFirstAdministration
        frm.ShowDialog()
    End Sub
    Private Sub CustomerInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomerInformationToolStripMenuItem.Click
        Dim frm = New SyveZa.BatchFlow4.Controls.CustomerInformation.Forms.frmCustomerInformation
        frm.ShowDialog()
    End Sub

    Private Sub VisKonteringToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Session.Invoices.ChangeCustomListProfile()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub


#Region " Menuitems for shortcuts "

    Private Sub mnuFolderFocus_Click(sender As Object, e As EventArgs) Handles mnuFolderFocus.Click
        ' No focus change happens here; the event carries the area that should get focus, and the
        ' listener acts on it.
        RaiseEvent SetFocusedControl(enumFocusControl.FolderControl)
    End Sub

    Private Sub mnuFieldsFocus_Click(sender As Object, e As EventArgs) Handles mnuFieldsFocus.Click
        RaiseEvent SetFocusedControl(enumFocusControl.FieldsControl)
    End Sub

    Private Sub mnuDocumentFocus_Click(sender As Object, e As EventArgs) Handles mnuDocumentFocus.Click
        RaiseEvent SetFocusedControl(enumFocusControl.DocumentControl)
    End Sub

    Private Sub mnuListFocus_Click(sender As Object, e As EventArgs) Handles mnuListFocus.Click
        RaiseEvent SetFocusedControl(enumFocusControl.ListControl)
    End Sub

    Private Sub TestToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        Dim frm = New CustomFieldTest
        frm.Initialize()
        frm.ShowDialog()
    End Sub

#End Region

    Private Sub PeriodeLukDatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodeLukDatoToolStripMenuItem.Click
        Dim frm = New SyveZa.BatchFlow4.Controls.ClosedPeriode.frmClosedPeriode
        frm.ShowDialog()
    End Sub

#Region "Administration lists"
    Private Sub SpListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpListToolStripMenuItem.Click
        ' These lists are driven by stored procedures, so passing another procedure name to
        ' ShowList is enough to add a similar read-only list.
        ShowList("p_SpLists_Get")
    End Sub

    Private Sub ReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportToolStripMenuItem.Click
        ' Reuses the Reports handler with the same sender and arguments, so both menu entries
        ' behave the same.
        ReportsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub btnPageStats_Click(sender As Object, e As EventArgs) Handles btnPageStats.Click
        ' Reuses the invoice graph handler, so the toolbar button and the menu item open the same
        ' form.
        InvoiceGrafToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the rows a stored procedure gives, read only.
    ''' </summary>
    Private Sub ShowList(ByVal SpName As String)
        ' Runs the named procedure through the invoice service. A Nothing result, or one with no
        ' tables, returns without opening anything. Only the first table is shown, so any further
        ' result sets are dropped.
        Dim ds As DataSet = Session.Invoices.ExecuteSp(SpName)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
        Dim frm As New frmDbExplorerShowGrid
        frm.Initialize(ds.Tables(0))
        ' Shown non-modally with this control as owner, so several lists can be open at once.
        frm.Show(Me)
    End Sub
#End Region

#Region "Application update"
    ''' <summary>
    ''' The update address comes from the API client, derived from the database's API URL. An empty
    ''' answer falls back to a fixed default address.
    ''' </summary>
    Public ReadOnly Property UpdateXmlLocation As Uri Implements IAppUpdatable.UpdateXmlLocation
        Get
            Dim url As String = Session.ApiClient.GetUpdateUrl(Session.Databases.ApiUrl)
            If url.Length > 0 Then
                Return New Uri(url)
            Else
                Return New Uri("https://updates.example/client/update.xml")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The name and ID below are fixed strings handed to the updater.
    ''' </summary>
    Public ReadOnly Property ApplicationName As String Implements IAppUpdatable.ApplicationName
        Get
            Return "Batchflow4"
        End Get
    End Property

    Public ReadOnly Property ApplicationID As String Implements IAppUpdatable.ApplicationID
        Get
            Return "BatchFlow4Client"
        End Get
    End Property

    Public ReadOnly Property ApplicationAssembly As Assembly Implements IAppUpdatable.ApplicationAssembly
        Get
            ' GetExecutingAssembly returns the assembly containing this code, not necessarily the
            ' one that started the process.
            Return System.Reflection.Assembly.GetExecutingAssembly()
        End Get
    End Property

    Public ReadOnly Property ApplicationIcon As Icon Implements IAppUpdatable.ApplicationIcon
        Get
            ' The icon is the one associated with the assembly file on disk, found through its
            ' Location path.
            Return System.Drawing.Icon.ExtractAssociatedIcon(System.Reflection.Assembly.GetExecutingAssembly.Location)
        End Get
    End Property

    Public ReadOnly Property Context As Form Implements IAppUpdatable.Context
        Get
            ' ParentForm is Nothing until the control is placed on a form, so the updater only
            ' gets a window once the control is hosted.
            Return Me.ParentForm
        End Get
    End Property

#End Region

End Class
