Partial Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrowseDocumentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents DbExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents GlobalUserAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ctGlobalUser As Syveza.BFOnline.Controls.ctrlGlobalUser
    Friend WithEvents Pop3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvoiceGrafToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DubletterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPageStats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToArchiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegrationLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowTemplatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSyvezaSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSyvezaSupportConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSyvezaSupportEditColProf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTemplates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTemplatesSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTemplatesAdd As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem_Help As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem_RemoteSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Overview As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem_Manuals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BestilRapport As ToolStripMenuItem
    Friend WithEvents ChnageLoadDateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents SendLogfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OutOfOfficeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OutOfOfficeOverviewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloudStorageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CaptureSetupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnSearch As ToolStripMenuItem
    Friend WithEvents splitPleo As ToolStripSeparator
End Class
