Option Explicit On
Option Strict On

Imports System.IO
Imports Syveza.BFOnline.Controls
Imports Syveza.BatchFlow4.Controls
Imports Syveza.SharedSession
Imports Syveza.BatchFlow4.Updater
Imports Syveza.Invoice
Imports Syveza.Invoice.Enums
Imports Syveza.Invoice.Interfaces
Imports Syveza.Exceptions
Imports Syveza.Data
Imports Syveza.Invoice.Extensibility.Interfaces
Imports Syveza.BFOnline.Library.DTO.CustomList
Imports Syveza.Entities

Partial Public Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl
    Implements IAppUpdatable

#Region "Menus item events"

    ''' <summary>
    ''' Opens the configured manuals location through the shell, so whatever program is associated
    ''' with that path or file type handles it; a missing key or a bad path ends up in the Catch and
    ''' is reported rather than thrown.
    ''' </summary>
    Private Sub ToolStripMenuItem_Manuals_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_Manuals.Click
        Try
            System.Diagnostics.Process.Start(Session.Configuration.GetKeyValue("PathToManuals"))
        Catch ex As Exception
            Session.Exceptions.Report("MainMenu.ToolStripMenuItem_Manuals_Click: " & ex.Message, ex)
        End Try
    End Sub

    Private Sub ToolStripMenuItem_Overview_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_Overview.Click
        Try
            ' Using disposes the overview form once the modal dialog returns, so each click builds
            ' a fresh instance.
            Using temp As New frmOverview
                temp.ShowDialog()
            End Using
        Catch ex As Exception
            Session.Exceptions.Report("MainMenu.ToolStripMenuItem_Overview_Click: " & ex.Message, ex)
        End Try
    End Sub

    Private Sub ToolStripMenuItem_RemoteSupport_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_RemoteSupport.Click
        Try

            ' Nothing is downloaded or started unless the user confirms with Yes; No simply leaves
            ' the handler.
            If MessageBox.Show(Session.Translate.GetText("REMOTE_SUPPORT_CONFIRMATION"), Session.Configuration.SystemName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim tmpFilePath As String = Path.Combine(Path.GetTempPath(), "SyveZa Remote Support.exe")

                ' The support link is fetched from the API only on the first confirmed click and
                ' cached in _supportLink for the rest of the control's life, so later clicks skip
                ' the round trip.
                If String.IsNullOrEmpty(_supportLink) Then
                    _supportLink = Session.ApiClient.GetInvoiceConfigurationValueByKey("SUPPORT_LINK")
                End If

                Try
                    ' Deleting an existing copy first makes sure the download writes a new file
                    ' instead of failing or running a stale executable left in the temp folder.
                    If File.Exists(tmpFilePath) Then File.Delete(tmpFilePath)

                    My.Computer.Network.DownloadFile(_supportLink, tmpFilePath)
                    System.Diagnostics.Process.Start(tmpFilePath)
                Catch
                    ' Any failure in deleting, downloading or starting the file falls back to
                    ' handing the link itself to the shell. Errors from that fallback reach the
                    ' outer Catch and are reported.
                    System.Diagnostics.Process.Start(_supportLink)
                End Try
            End If

        Catch ex As Exception
            Session.Exceptions.Report("MainMenu.ToolStripMenuItem_RemoteSupport_Click: " & ex.Message, ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Builds the menu's visibility from configuration flags, permissions and the current user,
    ''' then hooks the session events. Order matters because several controls are set more than once
    ''' and the last assignment wins. For example, OnNewLogin sets btnAdvanced from RESETROW, but
    ''' the ShowAdvancedMenu check below overwrites it, and the support login check can turn it back
    ''' on. Any exception stops the remaining steps and is only reported, so controls after the
    ''' failing step keep their designer state.
    ''' </summary>
    Public Sub Initialize()
        Try

            ' Set a nice renderer (looks better than the MDIHost1 menu, heh)
            MenuStrip1.Renderer = New FutMenuStripRenderClass

            ' Keep track of the language events
            AddHandler Session.Translate.onLanguageChanged, AddressOf LanguageChanged
            ' These subscriptions are mirrored one for one in ClearCache; a handler added here
            ' without a matching RemoveHandler there would keep this control attached to the
            ' session after a cache clear.
            AddHandler Session.Invoices.onDisableSaveButton, AddressOf ToggleSaveButton
            AddHandler Session.GlobalUsers.onGlobalUserChanged, AddressOf onGlobalUserChanged
            AddHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
            AddHandler Session.Invoices.onCustomListProfileChanged, AddressOf CustomListProfileChanged

            ' Configuration flags in this method count as on only when the value is exactly "1";
            ' any other value, including a missing key, takes the off branch.
            If (Session.Configuration.GetKeyValue("AdvFieldSearch_Use") = "1") Then
                AddHandler Session.Invoices.OpenSearchWindow, AddressOf OpenSearchWindow
                Me.btnSearch.Visible = True
                Me.btnSearch.ShortcutKeys = Keys.F3
            Else
                Me.btnSearch.Visible = False
                Me.btnSearch.ShortcutKeys = Keys.None
            End If

            ' These items are hidden up front so each feature block below only has to switch its
            ' item on when both the flag and the permission allow it.
            Me.SplitInvoices.Visible = False

            Me.BestilRapport.Visible = False
            ' Only the overview item can be made visible later in this method; the plain
            ' out-of-office item stays hidden.
            Me.OutOfOfficeToolStripMenuItem.Visible = False
            Me.OutOfOfficeOverviewToolStripMenuItem.Visible = False
            If (Session.Configuration.GetKeyValue("BOOKINGPERIODE_USE") = "1") Then
                PeriodeLukDatoToolStripMenuItem.Visible = True
            Else
                PeriodeLukDatoToolStripMenuItem.Visible = False
            End If
            If (Session.Configuration.GetKeyValue("OUTOFOFFICE_USE") = "1") Then
                ' The overview item needs both the OUTOFOFFICE_USE flag and the Execute right;
                ' with either missing it stays hidden from the reset above.
                If CType(Session.AccessControl.Permissions.GetPermission("OUTOFOFFICE"), AccessProfile).Execute Then OutOfOfficeOverviewToolStripMenuItem.Visible = True
            End If

            Me.splitPleo.Visible = False
            Me.btnPleoUpload.Visible = False
            ' The split and the button are switched together, so the separator never shows without
            ' the upload button.
            If (Session.Configuration.GetKeyValue("PLEO_UPLOAD_USE") = "1") Then
                If CType(Session.AccessControl.Permissions.GetPermission("PLEOUPLOAD"), AccessProfile).Execute Then
                    Me.splitPleo.Visible = True
                    Me.btnPleoUpload.Visible = True
                End If
            End If

            If (Session.Configuration.GetKeyValue("USE_EXCEL_REPORTS") = "1") Then
                If CType(Session.AccessControl.Permissions.GetPermission("EXCELREPORTS"), AccessProfile).Execute Then
                    Me.BestilRapport.Visible = True

                    ' One dropdown entry is added per report, labelled with its Name and wired to
                    ' reportSelected. createExcelReport later finds the report again by that text,
                    ' so the label and the report name must stay identical.
                    For Each excelreport In Session.ExcelReports.getExcelReports
                        Me.BestilRapport.DropDownItems.Add(New ToolStripMenuItem(excelreport.Name, My.Resources.excel16x16, AddressOf reportSelected))
                    Next
                End If
            End If

            If (Session.Users.CustomerUsesSplit()) Then
                If CType(Session.AccessControl.Permissions.GetPermission("SPLITINVOISEVIEW"), AccessProfile).Execute Then
                    SplitInvoices.Visible = True
                    SplitInvoices.Text = Session.Translate.GetText("SPLIT_INVOICE")
                End If
            End If

            If (Session.Configuration.GetKeyValue("TRAVEL") = "1") Then
                If CType(Session.AccessControl.Permissions.GetPermission("TRAVELSETUP"), AccessProfile).Execute Then
                    Me.CaptureSetupToolStripMenuItem.Visible = True
                End If
            End If
            ' Unlike the neighbouring blocks, this feature is gated on the API client rather than
            ' a configuration key, plus the MATCH Execute right.
            If Session.ApiClient.HasMatchIntegration Then
                If CType(Session.AccessControl.Permissions.GetPermission("MATCH"), AccessProfile).Execute Then
                    Me.MatchAdministrationToolstripMenuItem.Visible = True
                End If
            End If
            ' Show the global user control only when a global user is set
            If (Session.GlobalUsers.Current Is Nothing) Then
                ctGlobalUser.Visible = False
            Else
                ' The embedded global user control is initialized only when a global user exists
                ' at startup.
                ctGlobalUser.Initialize()
                ctGlobalUser.Visible = True
            End If

            ' Registers this strip with the session so other parts of the session can reach the
            ' main menu.
            Session.Toolbars.MainMenu = Me.MenuStrip1

            SetCaptions()

            ' Setup permissions
            OnNewLogin()

            ' Read-only users lose the editing buttons even if OnNewLogin just made them visible.
            If CType(Session.AccessControl.Permissions.GetPermission("READONLY"), AccessProfile).Execute Then
                Me.btnAddCreditor.Visible = False
                Me.btnAdministration.Visible = False
                Me.btnAddFiles.Visible = False
                Me.btnSave.Visible = False

            End If
            If Not (Session.GlobalUsers.Current Is Nothing) Then
                ' A fixed global user id unlocks the support menus and administration, overriding
                ' both the permission and the read-only results above.
                If (Session.GlobalUsers.Current.Id = New Guid("02231447-DA94-42C5-AA0E-1806A82F24B1")) Then
                    Me.mnuSyveza.Visible = True
                    Me.mnuSyvezaSupport.Visible = True
                    Me.btnAdministration.Visible = True
                End If
            End If

            ' These four menus are driven purely by configuration here; the login check below can
            ' only add visibility, never remove it.
            If Session.Configuration.GetKeyValue("ShowAdvancedMenu") = "1" Then
                Me.btnAdvanced.Visible = True
            Else
                Me.btnAdvanced.Visible = False
            End If

            If Session.Configuration.GetKeyValue("ShowTranslateMenu") = "1" Then
                Me.btnTranslate.Visible = True
            Else
                Me.btnTranslate.Visible = False
            End If

            If Session.Configuration.GetKeyValue("ShowReportsMenu") = "1" Then
                Me.ReportsToolStripMenuItem.Visible = True
            Else
                Me.ReportsToolStripMenuItem.Visible = False
            End If

            If Session.Configuration.GetKeyValue("ShowJobsMenu") = "1" Then
                Me.JobsToolStripMenuItem.Visible = True
            Else
                Me.JobsToolStripMenuItem.Visible = False
            End If

            ' ToLower makes the comparison against the fixed support login case-insensitive; a
            ' match forces the support, administration and all configurable menus visible.
            If Session.Users.CurrentUser.UserInfo.Login.ToLower = "syveza" Then
                Me.mnuSyvezaSupport.Visible = True
                Me.btnAdministration.Visible = True
                Me.btnAdvanced.Visible = True
                Me.btnTranslate.Visible = True
                Me.ReportsToolStripMenuItem.Visible = True
                Me.JobsToolStripMenuItem.Visible = True
            End If

            ' Only turns page statistics on; when the flag is off the button keeps whatever
            ' visibility the designer gave it.
            If Session.Configuration.GetKeyValue("PAGESTATS") = "1" Then
                Me.btnPageStats.Visible = True
            End If

            btnNovemberFirst.Visible = False
            NovemberFirstAdministrationToolStripMenuItem.Visible = False
            If (Session.Users.CustomerUsesNovemberFirst()) Then
                NovemberFirstAdministrationToolStripMenuItem.Visible = True
                ' Guid.Parse throws on a missing or malformed group id, which sends control to the
                ' Catch and leaves the customer information items below unset.
                Dim adminUserGroupID As Guid = Guid.Parse(Session.Configuration.GetKeyValue("NovemberFirst_AdminGroup"))
                ' The administration menu item only needs the customer feature, while the button
                ' additionally requires membership in the configured group.
                If Session.ApiClient.UserIsMemberOfGroup(adminUserGroupID) Then
                    btnNovemberFirst.Visible = True
                End If

            End If

            CustomerInformationToolStripMenuItem.Visible = False
            ToolStripSeparator2.Visible = False
            If Session.Configuration.GetKeyValue("ShowCustomerInformationMenu") = "1" Then
                CustomerInformationToolStripMenuItem.Visible = True
                ToolStripSeparator2.Visible = True
            End If

        Catch ex As Exception
            Session.Exceptions.Report("ctrlMainMenu.Initialize()", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The menu text is rebuilt from the translation on every call, so the "(1)" suffix is appended
    ''' at most once. The updates item is always visible and is enabled only when the server reports
    ''' an update, with a green help icon as the extra cue.
    ''' </summary>
    Private Sub SetupUpdates()
        ToolStripMenuItem_Updates.Text = Session.Translate.GetText("UPDATE_MENU")

        If AppUpdater.UpdateExistsOnServer(UpdateXmlLocation, System.Reflection.Assembly.GetExecutingAssembly) IsNot Nothing Then
            ToolStripMenuItem_Updates.Text = ToolStripMenuItem_Updates.Text & "(1)"
            ToolStripMenuItem_Updates.Visible = True
            ToolStripMenuItem_Updates.Enabled = True
            ToolStripMenuItem_Help.Image = My.Resources.green
        Else
            ToolStripMenuItem_Help.Image = Nothing
            ToolStripMenuItem_Updates.Visible = True
            ToolStripMenuItem_Updates.Enabled = False
        End If

    End Sub

    Private Sub CustomListProfileChanged(ByRef profile As Profile)

    End Sub

    ''' <summary>
    ''' Detaches every handler Initialize attached. The search window handler is removed under the
    ''' same configuration check used when it was added. This also removes its own onClearAllCache
    ''' subscription, so after one clear the control gets no further session events until Initialize
    ''' runs again.
    ''' </summary>
    Public Sub ClearCache()
        If (Session.Configuration.GetKeyValue("AdvFieldSearch_Use") = "1") Then
            RemoveHandler Session.Invoices.OpenSearchWindow, AddressOf OpenSearchWindow
        End If

        RemoveHandler Session.Translate.onLanguageChanged, AddressOf LanguageChanged
        RemoveHandler Session.Invoices.onDisableSaveButton, AddressOf ToggleSaveButton
        RemoveHandler Session.GlobalUsers.onGlobalUserChanged, AddressOf onGlobalUserChanged
        RemoveHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
        RemoveHandler Session.Invoices.onCustomListProfileChanged, AddressOf CustomListProfileChanged
    End Sub

    Private Sub reportSelected(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is cast to ToolStripMenuItem, which holds because reportSelected is only
        ' wired to the report entries created in Initialize.
        Dim selected As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Me.createExcelReport(selected)

    End Sub

    Private Sub createExcelReport(ByVal selected As ToolStripMenuItem)
        ' Init the wizard that creates the reports
        Using reportWizard As New frmCreateExcelReport(Session.ExcelReports.getExcelReportByName(selected.Text))
            reportWizard.ShowDialog()
        End Using
    End Sub

#Region "Settings changed events"
    Private Sub LanguageChanged()
        ' Captions are refreshed whenever the session language changes, through the handler
        ' attached in Initialize.
        SetCaptions()
    End Sub
#End Region

#Region "Global Users Events"
    ''' <summary>
    ''' Only toggles visibility; ctGlobalUser.Initialize is called by Initialize alone, not here.
    ''' </summary>
    Private Sub onGlobalUserChanged()
        If Session.GlobalUsers.Current Is Nothing Then
            ctGlobalUser.Visible = False
        Else
            ctGlobalUser.Visible = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The setter only hides or disables items; no case re-shows what an earlier style hid, apart
    ''' from the duplicates item in the Invoices case. Switching from Board back to Invoices
    ''' therefore leaves the board-hidden buttons hidden. Values without a case are stored but
    ''' change nothing.
    ''' </summary>
    Public Property DisplayStyle() As MenuDisplayStyle
        Get
            Return _displayStyle
        End Get
        Set(value As MenuDisplayStyle)
            _displayStyle = value
            Select Case value
                Case MenuDisplayStyle.Invoices
                    ' All is set
                    Me.DubletterToolStripMenuItem.Visible = True
                Case MenuDisplayStyle.Projects
                    btnScan.Enabled = False
                    btnScan.Visible = False
                    BtnCreditors.Enabled = False
                    BtnCreditors.Visible = False
                    btnFlowStatus.Enabled = False
                    btnFlowStatus.Visible = False
                    btnFlowEditor.Enabled = False
                    btnFlowEditor.Visible = False
                    btnNotifications.Visible = False
                    btnNotifications.Enabled = False
                    btnAdvanced.Enabled = False
                    btnAdvanced.Visible = False
                    splitFlowStatus.Visible = False
                    Me.DubletterToolStripMenuItem.Visible = False
                ' Board hides everything Projects hides, plus file, save, refresh, the draft
                ' folder, reports and jobs.
                Case MenuDisplayStyle.Board
                    btnScan.Enabled = False
                    btnScan.Visible = False
                    BtnCreditors.Enabled = False
                    BtnCreditors.Visible = False
                    btnFlowStatus.Enabled = False
                    btnFlowStatus.Visible = False
                    btnFlowEditor.Enabled = False
                    btnFlowEditor.Visible = False
                    btnNotifications.Visible = False
                    btnNotifications.Enabled = False
                    Me.DubletterToolStripMenuItem.Visible = False
                    btnAdvanced.Enabled = False
                    btnAdvanced.Visible = False
                    splitFlowStatus.Visible = False
                    btnAddFiles.Enabled = False
                    btnAddFiles.Visible = False
                    btnSave.Enabled = False
                    btnSave.Visible = False
                    btnRefresh.Enabled = False
                    btnRefresh.Visible = False
                    ToolStripMenuItem2.Visible = False 'Kladdemappe
                    ToolStripMenuItem4.Visible = False
                    ReportsToolStripMenuItem.Enabled = False
                    ReportsToolStripMenuItem.Visible = False
                    JobsToolStripMenuItem.Enabled = False
                    JobsToolStripMenuItem.Visible = False
            End Select
        End Set
    End Property

#Region "Permission events"
    ''' <summary>
    ''' Sets each permission-bound control from the current user's access profile. Execute drives
    ''' action buttons, Read drives browsing buttons and Create drives add buttons. Initialize runs
    ''' it after its own feature checks, so its values replace those earlier settings.
    ''' </summary>
    Public Sub OnNewLogin()
        Me.btnAddFiles.Visible = CType(Session.AccessControl.Permissions.GetPermission("ADDFILES"), AccessProfile).Execute
        btnAddFiles.Enabled = CType(Session.AccessControl.Permissions.GetPermission("ADDFILES"), AccessProfile).Execute

        btnScan.Visible = CType(Session.AccessControl.Permissions.GetPermission("SCAN"), AccessProfile).Execute
        btnScan.Enabled = CType(Session.AccessControl.Permissions.GetPermission("SCAN"), AccessProfile).Execute

        splitFlowStatus.Visible = CType(Session.AccessControl.Permissions.GetPermission("FLOWSTATUS"), AccessProfile).Execute

        btnAdministration.Visible = CType(Session.AccessControl.Permissions.GetPermission("ADMIN"), AccessProfile).Execute

        ' Templates need the AllowTemplates flag first; when it is off, the search button is
        ' hidden as well, while when it is on the search button keeps its current visibility.
        If (Session.Configuration.GetKeyValue("AllowTemplates") = "1") Then
            btnTemplates.Visible = CType(Session.AccessControl.Permissions.GetPermission("TEMPLATES"), AccessProfile).Read
            btnTemplatesAdd.Visible = CType(Session.AccessControl.Permissions.GetPermission("TEMPLATES"), AccessProfile).Create
            btnTemplatesAdd.Enabled = CType(Session.AccessControl.Permissions.GetPermission("TEMPLATES"), AccessProfile).Create
        Else
            btnTemplates.Visible = False
            btnTemplatesAdd.Visible = False
            btnTemplatesSearch.Visible = False
        End If

        ' The send-logfile item and its separator are switched together so no orphan separator is
        ' left in the menu.
        If (Session.Logging.doLog) Then
            SendLogfileToolStripMenuItem.Visible = True
            ToolStripSeparator1.Visible = True
        Else
            SendLogfileToolStripMenuItem.Visible = False
            ToolStripSeparator1.Visible = False
        End If

        Me.BtnCreditors.Visible = CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Read

        Me.btnAddCreditor.Visible = CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Create
        Me.btnAddCreditor.Enabled = CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Create
        ' btnAdvanced follows the RESETROW Execute right here, but Initialize overwrites it
        ' afterwards from ShowAdvancedMenu and the support login check.
        Me.btnAdvanced.Visible = CType(Session.AccessControl.Permissions.GetPermission("RESETROW"), AccessProfile).Execute

    End Sub

#End Region

End Class
