Imports Syveza.BatchFlow4.Updater

Partial Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlMainMenu))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FilerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAddFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChnageLoadDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutOfOfficeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnChangeLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfslutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderFocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDocumentFocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFieldsFocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListFocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCreditors = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSearchCreditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAddCreditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Overview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_RemoteSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Manuals = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Updates = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewsletterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeedbackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFlowStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.DubletterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutOfOfficeOverviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaptureSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.splitFlowStatus = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnCurrency = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnWinCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.BestilRapport = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloudStorageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.splitPleo = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPleoUpload = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnNovemberFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnApprove = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDecline = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAssign = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnArchive = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.FilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetatchDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAdministration = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSecurity = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserGroupsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFlowEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManuelFlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTemplatesSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTemplatesAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListTemplateViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListTemplateAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NovemberFirstAdministrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CustomerInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnResetItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTranslate = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnNotifications = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPageStats = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SendLogfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodeLukDatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSyveza = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TruncateDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SHowgaudioMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeaturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrowseDocumentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DbExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GlobalUserAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pop3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvoiceGrafToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToArchiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntegrationLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowTemplatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditListFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSyvezaSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSyvezaSupportConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSyvezaSupportEditColProf = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog()
        Me.ctGlobalUser = New Syveza.BFOnline.Controls.ctrlGlobalUser()
        Me.MatchAdministrationToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilerToolStripMenuItem, Me.mnuNavigation, Me.BtnCreditors, Me.ToolStripMenuItem_Help, Me.BtnTools, Me.btnDocuments, Me.btnAdministration, Me.mnuSyveza, Me.mnuSyvezaSupport})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(891, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FilerToolStripMenuItem
        '
        Me.FilerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddFiles, Me.btnScan, Me.ToolStripMenuItem2, Me.btnSave, Me.btnRefresh, Me.btnSearch, Me.ToolStripMenuItem4, Me.btnLanguage, Me.ChnageLoadDateToolStripMenuItem, Me.OutOfOfficeToolStripMenuItem, Me.ToolStripMenuItem1, Me.btnChangeLogin, Me.AfslutToolStripMenuItem})
        Me.FilerToolStripMenuItem.Name = "FilerToolStripMenuItem"
        Me.FilerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FilerToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.FilerToolStripMenuItem.Text = "&Filer"
        '
        'btnAddFiles
        '
        Me.btnAddFiles.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddFiles.ForeColor = System.Drawing.Color.White
        Me.btnAddFiles.Image = My.Resources.Resources.openfolderHS
        Me.btnAddFiles.Name = "btnAddFiles"
        Me.btnAddFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.btnAddFiles.Size = New System.Drawing.Size(170, 22)
        Me.btnAddFiles.Text = "`"
        '
        'btnScan
        '
        Me.btnScan.Image = My.Resources.Resources.scanner
        Me.btnScan.Name = "btnScan"
        Me.btnScan.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.btnScan.Size = New System.Drawing.Size(170, 22)
        Me.btnScan.Text = "__Scan"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(167, 6)
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Image = My.Resources.Resources.saveHS
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.btnSave.Size = New System.Drawing.Size(170, 22)
        Me.btnSave.Text = "__Save"
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefresh.Image = My.Resources.Resources.RepeatHS
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.btnRefresh.Size = New System.Drawing.Size(170, 22)
        Me.btnRefresh.Text = "__Update"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.Image = My.Resources.Resources.ZoomHS
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.btnSearch.Size = New System.Drawing.Size(170, 22)
        Me.btnSearch.Text = "Søg"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(167, 6)
        '
        'btnLanguage
        '
        Me.btnLanguage.Enabled = False
        Me.btnLanguage.Image = My.Resources.Resources.PortraitHS
        Me.btnLanguage.Name = "btnLanguage"
        Me.btnLanguage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.btnLanguage.Size = New System.Drawing.Size(170, 22)
        Me.btnLanguage.Text = "Sprog"
        Me.btnLanguage.Visible = False
        '
        'ChnageLoadDateToolStripMenuItem
        '
        Me.ChnageLoadDateToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.ChnageLoadDateToolStripMenuItem.Image = My.Resources.Resources.CalendarVCAL2
        Me.ChnageLoadDateToolStripMenuItem.Name = "ChnageLoadDateToolStripMenuItem"
        Me.ChnageLoadDateToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ChnageLoadDateToolStripMenuItem.Text = "Chnage load date "
        '
        'OutOfOfficeToolStripMenuItem
        '
        Me.OutOfOfficeToolStripMenuItem.Image = My.Resources.Resources.door2
        Me.OutOfOfficeToolStripMenuItem.Name = "OutOfOfficeToolStripMenuItem"
        Me.OutOfOfficeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OutOfOfficeToolStripMenuItem.Text = "_OutOfOffice"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(167, 6)
        '
        'btnChangeLogin
        '
        Me.btnChangeLogin.Image = My.Resources.Resources.office_building1
        Me.btnChangeLogin.Name = "btnChangeLogin"
        Me.btnChangeLogin.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.btnChangeLogin.Size = New System.Drawing.Size(170, 22)
        Me.btnChangeLogin.Text = "_Login"
        '
        'AfslutToolStripMenuItem
        '
        Me.AfslutToolStripMenuItem.Name = "AfslutToolStripMenuItem"
        Me.AfslutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.AfslutToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AfslutToolStripMenuItem.Text = "Luk"
        '
        'mnuNavigation
        '
        Me.mnuNavigation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFolderFocus, Me.mnuDocumentFocus, Me.mnuFieldsFocus, Me.mnuListFocus})
        Me.mnuNavigation.Name = "mnuNavigation"
        Me.mnuNavigation.Size = New System.Drawing.Size(82, 20)
        Me.mnuNavigation.Text = "_Navigation"
        Me.mnuNavigation.Visible = False
        '
        'mnuFolderFocus
        '
        Me.mnuFolderFocus.Name = "mnuFolderFocus"
        Me.mnuFolderFocus.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.mnuFolderFocus.Size = New System.Drawing.Size(204, 22)
        Me.mnuFolderFocus.Text = "Folder focus"
        Me.mnuFolderFocus.Visible = False
        '
        'mnuDocumentFocus
        '
        Me.mnuDocumentFocus.Name = "mnuDocumentFocus"
        Me.mnuDocumentFocus.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.mnuDocumentFocus.Size = New System.Drawing.Size(204, 22)
        Me.mnuDocumentFocus.Text = "Focus documents"
        Me.mnuDocumentFocus.Visible = False
        '
        'mnuFieldsFocus
        '
        Me.mnuFieldsFocus.Name = "mnuFieldsFocus"
        Me.mnuFieldsFocus.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.mnuFieldsFocus.Size = New System.Drawing.Size(204, 22)
        Me.mnuFieldsFocus.Text = "Focus fields"
        Me.mnuFieldsFocus.Visible = False
        '
        'mnuListFocus
        '
        Me.mnuListFocus.Name = "mnuListFocus"
        Me.mnuListFocus.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.mnuListFocus.Size = New System.Drawing.Size(204, 22)
        Me.mnuListFocus.Text = "Focus list"
        Me.mnuListFocus.Visible = False
        '
        'BtnCreditors
        '
        Me.BtnCreditors.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSearchCreditor, Me.btnAddCreditor})
        Me.BtnCreditors.Name = "BtnCreditors"
        Me.BtnCreditors.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.BtnCreditors.Size = New System.Drawing.Size(72, 20)
        Me.BtnCreditors.Text = "_Creditors"
        '
        'btnSearchCreditor
        '
        Me.btnSearchCreditor.Image = My.Resources.Resources.ZoomHS
        Me.btnSearchCreditor.Name = "btnSearchCreditor"
        Me.btnSearchCreditor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.btnSearchCreditor.Size = New System.Drawing.Size(155, 22)
        Me.btnSearchCreditor.Text = "_Search"
        '
        'btnAddCreditor
        '
        Me.btnAddCreditor.Image = My.Resources.Resources.AddTableHS
        Me.btnAddCreditor.Name = "btnAddCreditor"
        Me.btnAddCreditor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.btnAddCreditor.Size = New System.Drawing.Size(155, 22)
        Me.btnAddCreditor.Text = "_Add"
        '
        'ToolStripMenuItem_Help
        '
        Me.ToolStripMenuItem_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Overview, Me.ToolStripMenuItem_RemoteSupport, Me.ToolStripMenuItem_Manuals, Me.ToolStripMenuItem_Updates, Me.NewsletterToolStripMenuItem, Me.FeedbackToolStripMenuItem})
        Me.ToolStripMenuItem_Help.Name = "ToolStripMenuItem_Help"
        Me.ToolStripMenuItem_Help.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem_Help.Text = "Help"
        '
        'ToolStripMenuItem_Overview
        '
        Me.ToolStripMenuItem_Overview.Name = "ToolStripMenuItem_Overview"
        Me.ToolStripMenuItem_Overview.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_Overview.Text = "Overview"
        Me.ToolStripMenuItem_Overview.Visible = False
        '
        'ToolStripMenuItem_RemoteSupport
        '
        Me.ToolStripMenuItem_RemoteSupport.Image = My.Resources.Resources.headset
        Me.ToolStripMenuItem_RemoteSupport.Name = "ToolStripMenuItem_RemoteSupport"
        Me.ToolStripMenuItem_RemoteSupport.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_RemoteSupport.Text = "Remote Support"
        '
        'ToolStripMenuItem_Manuals
        '
        Me.ToolStripMenuItem_Manuals.Image = My.Resources.Resources.lifebelt1
        Me.ToolStripMenuItem_Manuals.Name = "ToolStripMenuItem_Manuals"
        Me.ToolStripMenuItem_Manuals.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_Manuals.Text = "Manuals"
        '
        'ToolStripMenuItem_Updates
        '
        Me.ToolStripMenuItem_Updates.Name = "ToolStripMenuItem_Updates"
        Me.ToolStripMenuItem_Updates.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem_Updates.Text = "Updates"
        '
        'NewsletterToolStripMenuItem
        '
        Me.NewsletterToolStripMenuItem.Image = CType(resources.GetObject("NewsletterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewsletterToolStripMenuItem.Name = "NewsletterToolStripMenuItem"
        Me.NewsletterToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.NewsletterToolStripMenuItem.Text = "Newsletter"
        '
        'FeedbackToolStripMenuItem
        '
        Me.FeedbackToolStripMenuItem.Image = My.Resources.Resources.message
        Me.FeedbackToolStripMenuItem.Name = "FeedbackToolStripMenuItem"
        Me.FeedbackToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.FeedbackToolStripMenuItem.Text = "Feedback"
        '
        'BtnTools
        '
        Me.BtnTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnFlowStatus, Me.DubletterToolStripMenuItem, Me.OutOfOfficeOverviewToolStripMenuItem, Me.CaptureSetupToolStripMenuItem, Me.SplitInvoices, Me.splitFlowStatus, Me.BtnCurrency, Me.btnWinCalc, Me.BestilRapport, Me.CloudStorageToolStripMenuItem, Me.splitPleo, Me.btnPleoUpload, Me.btnNovemberFirst})
        Me.BtnTools.Name = "BtnTools"
        Me.BtnTools.Size = New System.Drawing.Size(51, 20)
        Me.BtnTools.Text = "_Tools"
        '
        'btnFlowStatus
        '
        Me.btnFlowStatus.Image = My.Resources.Resources.NavForward
        Me.btnFlowStatus.Name = "btnFlowStatus"
        Me.btnFlowStatus.Size = New System.Drawing.Size(218, 22)
        Me.btnFlowStatus.Text = "_FlowStatus"
        Me.btnFlowStatus.Visible = False
        '
        'DubletterToolStripMenuItem
        '
        Me.DubletterToolStripMenuItem.Image = My.Resources.Resources.CopyHS
        Me.DubletterToolStripMenuItem.Name = "DubletterToolStripMenuItem"
        Me.DubletterToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DubletterToolStripMenuItem.Text = "_Dubletter"
        '
        'OutOfOfficeOverviewToolStripMenuItem
        '
        Me.OutOfOfficeOverviewToolStripMenuItem.Image = CType(resources.GetObject("OutOfOfficeOverviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OutOfOfficeOverviewToolStripMenuItem.Name = "OutOfOfficeOverviewToolStripMenuItem"
        Me.OutOfOfficeOverviewToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.OutOfOfficeOverviewToolStripMenuItem.Text = "_OutOfOfficeOverview"
        '
        'CaptureSetupToolStripMenuItem
        '
        Me.CaptureSetupToolStripMenuItem.Image = CType(resources.GetObject("CaptureSetupToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CaptureSetupToolStripMenuItem.Name = "CaptureSetupToolStripMenuItem"
        Me.CaptureSetupToolStripMenuItem.ShowShortcutKeys = False
        Me.CaptureSetupToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CaptureSetupToolStripMenuItem.Text = "_CaptureSetup"
        Me.CaptureSetupToolStripMenuItem.Visible = False
        '
        'SplitInvoices
        '
        Me.SplitInvoices.Image = My.Resources.Resources.index
        Me.SplitInvoices.Name = "SplitInvoices"
        Me.SplitInvoices.Size = New System.Drawing.Size(218, 22)
        Me.SplitInvoices.Text = "Split Invoices"
        '
        'splitFlowStatus
        '
        Me.splitFlowStatus.Name = "splitFlowStatus"
        Me.splitFlowStatus.Size = New System.Drawing.Size(215, 6)
        '
        'BtnCurrency
        '
        Me.BtnCurrency.Image = My.Resources.Resources.euro1
        Me.BtnCurrency.Name = "BtnCurrency"
        Me.BtnCurrency.Size = New System.Drawing.Size(218, 22)
        Me.BtnCurrency.Text = "_Currency"
        '
        'btnWinCalc
        '
        Me.btnWinCalc.Image = My.Resources.Resources.CalculatorHS
        Me.btnWinCalc.Name = "btnWinCalc"
        Me.btnWinCalc.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.btnWinCalc.Size = New System.Drawing.Size(218, 22)
        Me.btnWinCalc.Text = "_Window Calc"
        '
        'BestilRapport
        '
        Me.BestilRapport.Image = My.Resources.Resources.export1
        Me.BestilRapport.Name = "BestilRapport"
        Me.BestilRapport.Size = New System.Drawing.Size(218, 22)
        Me.BestilRapport.Text = "Bestil rapport"
        '
        'CloudStorageToolStripMenuItem
        '
        Me.CloudStorageToolStripMenuItem.Name = "CloudStorageToolStripMenuItem"
        Me.CloudStorageToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CloudStorageToolStripMenuItem.Text = "CloudStorage"
        Me.CloudStorageToolStripMenuItem.Visible = False
        '
        'splitPleo
        '
        Me.splitPleo.Name = "splitPleo"
        Me.splitPleo.Size = New System.Drawing.Size(215, 6)
        '
        'btnPleoUpload
        '
        Me.btnPleoUpload.Image = My.Resources.Resources.pleo_logo
        Me.btnPleoUpload.Name = "btnPleoUpload"
        Me.btnPleoUpload.Size = New System.Drawing.Size(218, 22)
        Me.btnPleoUpload.Text = "<Upload Pleo file>"
        '
        'btnNovemberFirst
        '
        Me.btnNovemberFirst.Image = My.Resources.Resources.nf_n_logo1
        Me.btnNovemberFirst.Name = "btnNovemberFirst"
        Me.btnNovemberFirst.Size = New System.Drawing.Size(218, 22)
        Me.btnNovemberFirst.Text = "Payments (November First)"
        '
        'btnDocuments
        '
        Me.btnDocuments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnApprove, Me.btnDecline, Me.btnAssign, Me.ToolStripMenuItem5, Me.ExportToolStripMenuItem, Me.btnArchive, Me.btnDelete, Me.ToolStripMenuItem6, Me.FilterToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.btnDetatchDocument})
        Me.btnDocuments.Name = "btnDocuments"
        Me.btnDocuments.Size = New System.Drawing.Size(80, 20)
        Me.btnDocuments.Text = "_Document"
        Me.btnDocuments.Visible = False
        '
        'btnApprove
        '
        Me.btnApprove.Image = My.Resources.Resources.PlayHS
        Me.btnApprove.Name = "btnApprove"
        Me.btnApprove.Size = New System.Drawing.Size(132, 22)
        Me.btnApprove.Text = "_Approve"
        '
        'btnDecline
        '
        Me.btnDecline.Image = My.Resources.Resources._error
        Me.btnDecline.Name = "btnDecline"
        Me.btnDecline.Size = New System.Drawing.Size(132, 22)
        Me.btnDecline.Text = "_Decline"
        '
        'btnAssign
        '
        Me.btnAssign.Image = My.Resources.Resources.users
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.Size = New System.Drawing.Size(132, 22)
        Me.btnAssign.Text = "_Assign to"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(129, 6)
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Image = My.Resources.Resources.attain_icon_xp
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ExportToolStripMenuItem.Text = "_Export"
        '
        'btnArchive
        '
        Me.btnArchive.Image = My.Resources.Resources.MoveToFolderHS
        Me.btnArchive.Name = "btnArchive"
        Me.btnArchive.Size = New System.Drawing.Size(132, 22)
        Me.btnArchive.Text = "_Archive"
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.DeleteHS
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(132, 22)
        Me.btnDelete.Text = "_Delete"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(129, 6)
        '
        'FilterToolStripMenuItem
        '
        Me.FilterToolStripMenuItem.Image = My.Resources.Resources.Filter2HS
        Me.FilterToolStripMenuItem.Name = "FilterToolStripMenuItem"
        Me.FilterToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FilterToolStripMenuItem.Text = "_Filter"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.PropertiesToolStripMenuItem.Text = "_Properties"
        '
        'btnDetatchDocument
        '
        Me.btnDetatchDocument.Name = "btnDetatchDocument"
        Me.btnDetatchDocument.Size = New System.Drawing.Size(132, 22)
        Me.btnDetatchDocument.Text = "_Detatch"
        '
        'btnAdministration
        '
        Me.btnAdministration.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.btnAdministration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSecurity, Me.btnFlowEditor, Me.ManuelFlowToolStripMenuItem, Me.btnTemplates, Me.NovemberFirstAdministrationToolStripMenuItem, Me.MatchAdministrationToolstripMenuItem, Me.ToolStripSeparator2, Me.CustomerInformationToolStripMenuItem, Me.ToolStripMenuItem3, Me.btnAdvanced, Me.btnTranslate, Me.btnNotifications, Me.ReportsToolStripMenuItem, Me.JobsToolStripMenuItem, Me.TestToolStripMenuItem, Me.btnPageStats, Me.ToolStripSeparator1, Me.SendLogfileToolStripMenuItem, Me.PeriodeLukDatoToolStripMenuItem})
        Me.btnAdministration.Name = "btnAdministration"
        Me.btnAdministration.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.btnAdministration.Size = New System.Drawing.Size(103, 20)
        Me.btnAdministration.Text = "_Administration"
        Me.btnAdministration.Visible = False
        '
        'btnSecurity
        '
        Me.btnSecurity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnUsers, Me.UserGroupsToolStripMenuItem1})
        Me.btnSecurity.Image = My.Resources.Resources.ProtectFormHS
        Me.btnSecurity.Name = "btnSecurity"
        Me.btnSecurity.Size = New System.Drawing.Size(236, 22)
        Me.btnSecurity.Text = "Security"
        '
        'btnUsers
        '
        Me.btnUsers.Image = My.Resources.Resources.user
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.Size = New System.Drawing.Size(140, 22)
        Me.btnUsers.Text = "_Users"
        '
        'UserGroupsToolStripMenuItem1
        '
        Me.UserGroupsToolStripMenuItem1.Image = My.Resources.Resources.users
        Me.UserGroupsToolStripMenuItem1.Name = "UserGroupsToolStripMenuItem1"
        Me.UserGroupsToolStripMenuItem1.Size = New System.Drawing.Size(140, 22)
        Me.UserGroupsToolStripMenuItem1.Text = "_UserGroups"
        '
        'btnFlowEditor
        '
        Me.btnFlowEditor.Image = My.Resources.Resources.NavForward
        Me.btnFlowEditor.Name = "btnFlowEditor"
        Me.btnFlowEditor.Size = New System.Drawing.Size(236, 22)
        Me.btnFlowEditor.Text = "_FlowEditor"
        '
        'ManuelFlowToolStripMenuItem
        '
        Me.ManuelFlowToolStripMenuItem.Name = "ManuelFlowToolStripMenuItem"
        Me.ManuelFlowToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ManuelFlowToolStripMenuItem.Text = "Manual flow"
        '
        'btnTemplates
        '
        Me.btnTemplates.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnTemplatesSearch, Me.btnTemplatesAdd, Me.ListTemplateViewToolStripMenuItem, Me.ListTemplateAddToolStripMenuItem})
        Me.btnTemplates.Image = My.Resources.Resources.form_blue
        Me.btnTemplates.Name = "btnTemplates"
        Me.btnTemplates.Size = New System.Drawing.Size(236, 22)
        Me.btnTemplates.Text = "_Templates"
        '
        'btnTemplatesSearch
        '
        Me.btnTemplatesSearch.Image = My.Resources.Resources.ZoomHS
        Me.btnTemplatesSearch.Name = "btnTemplatesSearch"
        Me.btnTemplatesSearch.Size = New System.Drawing.Size(239, 22)
        Me.btnTemplatesSearch.Text = "_Search"
        '
        'btnTemplatesAdd
        '
        Me.btnTemplatesAdd.Image = My.Resources.Resources.AddTableHS
        Me.btnTemplatesAdd.Name = "btnTemplatesAdd"
        Me.btnTemplatesAdd.Size = New System.Drawing.Size(239, 22)
        Me.btnTemplatesAdd.Text = "_Add"
        '
        'ListTemplateViewToolStripMenuItem
        '
        Me.ListTemplateViewToolStripMenuItem.Name = "ListTemplateViewToolStripMenuItem"
        Me.ListTemplateViewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ListTemplateViewToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ListTemplateViewToolStripMenuItem.Text = "_ListTemplateView"
        Me.ListTemplateViewToolStripMenuItem.Visible = False
        '
        'ListTemplateAddToolStripMenuItem
        '
        Me.ListTemplateAddToolStripMenuItem.Name = "ListTemplateAddToolStripMenuItem"
        Me.ListTemplateAddToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ListTemplateAddToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ListTemplateAddToolStripMenuItem.Text = "_ListTemplateAdd"
        Me.ListTemplateAddToolStripMenuItem.Visible = False
        '
        'NovemberFirstAdministrationToolStripMenuItem
        '
        Me.NovemberFirstAdministrationToolStripMenuItem.Image = My.Resources.Resources.nf_n_logo1
        Me.NovemberFirstAdministrationToolStripMenuItem.Name = "NovemberFirstAdministrationToolStripMenuItem"
        Me.NovemberFirstAdministrationToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.NovemberFirstAdministrationToolStripMenuItem.Text = "_NovemberFirstAdministration"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(233, 6)
        '
        'CustomerInformationToolStripMenuItem
        '
        Me.CustomerInformationToolStripMenuItem.Image = My.Resources.Resources.office_building
        Me.CustomerInformationToolStripMenuItem.Name = "CustomerInformationToolStripMenuItem"
        Me.CustomerInformationToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CustomerInformationToolStripMenuItem.Text = "_CustomerInformation"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(233, 6)
        '
        'btnAdvanced
        '
        Me.btnAdvanced.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnResetItem})
        Me.btnAdvanced.Image = My.Resources.Resources.gear1
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(236, 22)
        Me.btnAdvanced.Text = "Advanced"
        Me.btnAdvanced.Visible = False
        '
        'BtnResetItem
        '
        Me.BtnResetItem.Image = My.Resources.Resources.redo
        Me.BtnResetItem.Name = "BtnResetItem"
        Me.BtnResetItem.Size = New System.Drawing.Size(129, 22)
        Me.BtnResetItem.Text = "Reset item"
        '
        'btnTranslate
        '
        Me.btnTranslate.Image = My.Resources.Resources.PortraitHS
        Me.btnTranslate.Name = "btnTranslate"
        Me.btnTranslate.Size = New System.Drawing.Size(236, 22)
        Me.btnTranslate.Text = "Translate"
        '
        'btnNotifications
        '
        Me.btnNotifications.Image = My.Resources.Resources.mail
        Me.btnNotifications.Name = "btnNotifications"
        Me.btnNotifications.Size = New System.Drawing.Size(236, 22)
        Me.btnNotifications.Text = "__Notifications"
        Me.btnNotifications.Visible = False
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.Image = My.Resources.Resources.graphhs
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'JobsToolStripMenuItem
        '
        Me.JobsToolStripMenuItem.Image = My.Resources.Resources.clock
        Me.JobsToolStripMenuItem.Name = "JobsToolStripMenuItem"
        Me.JobsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.JobsToolStripMenuItem.Text = "Jobs"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.TestToolStripMenuItem.Text = "Test"
        Me.TestToolStripMenuItem.Visible = False
        '
        'btnPageStats
        '
        Me.btnPageStats.Image = My.Resources.Resources.graphhs
        Me.btnPageStats.Name = "btnPageStats"
        Me.btnPageStats.Size = New System.Drawing.Size(236, 22)
        Me.btnPageStats.Text = "Pagestats"
        Me.btnPageStats.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'SendLogfileToolStripMenuItem
        '
        Me.SendLogfileToolStripMenuItem.Name = "SendLogfileToolStripMenuItem"
        Me.SendLogfileToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SendLogfileToolStripMenuItem.Text = "Send Logfile"
        Me.SendLogfileToolStripMenuItem.Visible = False
        '
        'PeriodeLukDatoToolStripMenuItem
        '
        Me.PeriodeLukDatoToolStripMenuItem.Image = My.Resources.Resources.calendarBIG
        Me.PeriodeLukDatoToolStripMenuItem.Name = "PeriodeLukDatoToolStripMenuItem"
        Me.PeriodeLukDatoToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PeriodeLukDatoToolStripMenuItem.Text = "Periode luk dato"
        '
        'mnuSyveza
        '
        Me.mnuSyveza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurationToolStripMenuItem, Me.DerToolStripMenuItem, Me.DebugMessagesToolStripMenuItem, Me.TruncateDataToolStripMenuItem, Me.SHowgaudioMenuToolStripMenuItem, Me.FeaturesToolStripMenuItem, Me.ObjAccessToolStripMenuItem, Me.ReportToolStripMenuItem, Me.SendMessageToolStripMenuItem, Me.BrowseDocumentsToolStripMenuItem, Me.SpListToolStripMenuItem, Me.EditToolStripMenuItem, Me.DbExplorerToolStripMenuItem, Me.GlobalUserAddToolStripMenuItem, Me.Pop3ToolStripMenuItem, Me.InvoiceGrafToolStripMenuItem, Me.AddToArchiveToolStripMenuItem, Me.EditColumnsToolStripMenuItem, Me.ResetItemToolStripMenuItem, Me.IntegrationLogToolStripMenuItem, Me.AcceptToolStripMenuItem, Me.ShowTemplatesToolStripMenuItem, Me.EditListFieldsToolStripMenuItem})
        Me.mnuSyveza.Name = "mnuSyveza"
        Me.mnuSyveza.Size = New System.Drawing.Size(72, 20)
        Me.mnuSyveza.Text = "Syveza"
        Me.mnuSyveza.Visible = False
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        '
        'DerToolStripMenuItem
        '
        Me.DerToolStripMenuItem.Name = "DerToolStripMenuItem"
        Me.DerToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.DerToolStripMenuItem.Text = "Generate Error"
        '
        'DebugMessagesToolStripMenuItem
        '
        Me.DebugMessagesToolStripMenuItem.Name = "DebugMessagesToolStripMenuItem"
        Me.DebugMessagesToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.DebugMessagesToolStripMenuItem.Text = "Debug messages"
        '
        'TruncateDataToolStripMenuItem
        '
        Me.TruncateDataToolStripMenuItem.Image = My.Resources.Resources.button_cancel
        Me.TruncateDataToolStripMenuItem.Name = "TruncateDataToolStripMenuItem"
        Me.TruncateDataToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.TruncateDataToolStripMenuItem.Text = "Truncate data"
        '
        'SHowgaudioMenuToolStripMenuItem
        '
        Me.SHowgaudioMenuToolStripMenuItem.Name = "SHowgaudioMenuToolStripMenuItem"
        Me.SHowgaudioMenuToolStripMenuItem.ShortcutKeys = CType((((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.SHowgaudioMenuToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.SHowgaudioMenuToolStripMenuItem.Text = "__ShowgaudioMenu"
        Me.SHowgaudioMenuToolStripMenuItem.Visible = False
        '
        'FeaturesToolStripMenuItem
        '
        Me.FeaturesToolStripMenuItem.Name = "FeaturesToolStripMenuItem"
        Me.FeaturesToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.FeaturesToolStripMenuItem.Text = "Features"
        '
        'ObjAccessToolStripMenuItem
        '
        Me.ObjAccessToolStripMenuItem.Name = "ObjAccessToolStripMenuItem"
        Me.ObjAccessToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ObjAccessToolStripMenuItem.Text = "Reload Access"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ReportToolStripMenuItem.Text = "Report"
        '
        'SendMessageToolStripMenuItem
        '
        Me.SendMessageToolStripMenuItem.Name = "SendMessageToolStripMenuItem"
        Me.SendMessageToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.SendMessageToolStripMenuItem.Text = "Send Message"
        '
        'BrowseDocumentsToolStripMenuItem
        '
        Me.BrowseDocumentsToolStripMenuItem.Name = "BrowseDocumentsToolStripMenuItem"
        Me.BrowseDocumentsToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.BrowseDocumentsToolStripMenuItem.Text = "Browse documents"
        '
        'SpListToolStripMenuItem
        '
        Me.SpListToolStripMenuItem.Name = "SpListToolStripMenuItem"
        Me.SpListToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.SpListToolStripMenuItem.Text = "SpList"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.EditToolStripMenuItem.Text = "Edit Column Profiles"
        '
        'DbExplorerToolStripMenuItem
        '
        Me.DbExplorerToolStripMenuItem.Name = "DbExplorerToolStripMenuItem"
        Me.DbExplorerToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.DbExplorerToolStripMenuItem.Text = "Db Explorer"
        '
        'GlobalUserAddToolStripMenuItem
        '
        Me.GlobalUserAddToolStripMenuItem.Name = "GlobalUserAddToolStripMenuItem"
        Me.GlobalUserAddToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.GlobalUserAddToolStripMenuItem.Text = "GlobalUser Add"
        '
        'Pop3ToolStripMenuItem
        '
        Me.Pop3ToolStripMenuItem.Name = "Pop3ToolStripMenuItem"
        Me.Pop3ToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.Pop3ToolStripMenuItem.Text = "pop3"
        '
        'InvoiceGrafToolStripMenuItem
        '
        Me.InvoiceGrafToolStripMenuItem.Name = "InvoiceGrafToolStripMenuItem"
        Me.InvoiceGrafToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.InvoiceGrafToolStripMenuItem.Text = "Invoice Graf"
        '
        'AddToArchiveToolStripMenuItem
        '
        Me.AddToArchiveToolStripMenuItem.Name = "AddToArchiveToolStripMenuItem"
        Me.AddToArchiveToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.AddToArchiveToolStripMenuItem.Text = "Add to Archive"
        '
        'EditColumnsToolStripMenuItem
        '
        Me.EditColumnsToolStripMenuItem.Name = "EditColumnsToolStripMenuItem"
        Me.EditColumnsToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.EditColumnsToolStripMenuItem.Text = "Edit columns"
        '
        'ResetItemToolStripMenuItem
        '
        Me.ResetItemToolStripMenuItem.Name = "ResetItemToolStripMenuItem"
        Me.ResetItemToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ResetItemToolStripMenuItem.Text = "Reset Item"
        '
        'IntegrationLogToolStripMenuItem
        '
        Me.IntegrationLogToolStripMenuItem.Name = "IntegrationLogToolStripMenuItem"
        Me.IntegrationLogToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.IntegrationLogToolStripMenuItem.Text = "Integration log"
        '
        'AcceptToolStripMenuItem
        '
        Me.AcceptToolStripMenuItem.Name = "AcceptToolStripMenuItem"
        Me.AcceptToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.AcceptToolStripMenuItem.Text = "Accept !"
        '
        'ShowTemplatesToolStripMenuItem
        '
        Me.ShowTemplatesToolStripMenuItem.Name = "ShowTemplatesToolStripMenuItem"
        Me.ShowTemplatesToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ShowTemplatesToolStripMenuItem.Text = "Show Templates"
        '
        'EditListFieldsToolStripMenuItem
        '
        Me.EditListFieldsToolStripMenuItem.Name = "EditListFieldsToolStripMenuItem"
        Me.EditListFieldsToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.EditListFieldsToolStripMenuItem.Text = "Edit ListFields"
        '
        'mnuSyvezaSupport
        '
        Me.mnuSyvezaSupport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSyvezaSupportConfiguration, Me.mnuSyvezaSupportEditColProf})
        Me.mnuSyvezaSupport.Name = "mnuSyvezaSupport"
        Me.mnuSyvezaSupport.Size = New System.Drawing.Size(117, 20)
        Me.mnuSyvezaSupport.Text = "Syveza Support"
        Me.mnuSyvezaSupport.Visible = False
        '
        'mnuSyvezaSupportConfiguration
        '
        Me.mnuSyvezaSupportConfiguration.Image = My.Resources.Resources.wrench
        Me.mnuSyvezaSupportConfiguration.Name = "mnuSyvezaSupportConfiguration"
        Me.mnuSyvezaSupportConfiguration.Size = New System.Drawing.Size(182, 22)
        Me.mnuSyvezaSupportConfiguration.Text = "Configuration"
        '
        'mnuSyvezaSupportEditColProf
        '
        Me.mnuSyvezaSupportEditColProf.Image = My.Resources.Resources.folder_gear
        Me.mnuSyvezaSupportEditColProf.Name = "mnuSyvezaSupportEditColProf"
        Me.mnuSyvezaSupportEditColProf.Size = New System.Drawing.Size(182, 22)
        Me.mnuSyvezaSupportEditColProf.Text = "Edit Column Profiles"
        '
        'dlgFile
        '
        Me.dlgFile.Multiselect = True
        '
        'ctGlobalUser
        '
        Me.ctGlobalUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctGlobalUser.BackColor = System.Drawing.Color.Transparent
        Me.ctGlobalUser.ForeColor = System.Drawing.Color.White
        Me.ctGlobalUser.Location = New System.Drawing.Point(682, 1)
        Me.ctGlobalUser.Name = "ctGlobalUser"
        Me.ctGlobalUser.Size = New System.Drawing.Size(207, 22)
        Me.ctGlobalUser.TabIndex = 1
        '
        'MatchAdministrationToolstripMenuItem
        '
        Me.MatchAdministrationToolstripMenuItem.Image = My.Resources.Resources.gear
        Me.MatchAdministrationToolstripMenuItem.Name = "MatchAdministrationToolstripMenuItem"
        Me.MatchAdministrationToolstripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.MatchAdministrationToolstripMenuItem.Text = "MatchAdministration"
        Me.MatchAdministrationToolstripMenuItem.Visible = False
        '
        'ctrlMainMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.Controls.Add(Me.ctGlobalUser)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "ctrlMainMenu"
        Me.Size = New System.Drawing.Size(891, 28)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
