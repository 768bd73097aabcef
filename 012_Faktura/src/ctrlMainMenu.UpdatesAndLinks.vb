' Handles the main menu's update check and several menu entries that open external links,
' list-template screens and the match administration view. Each handler works through the shared
' session, which supplies configuration values and the current user and owns the invoice actions.
' The update path runs in a fixed order: ask the server for update data, show it in an accept
' dialog, and download only once the user agrees.
Imports Syveza
Imports Syveza.BatchFlow4.Updater

Partial Public Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl
    Implements IAppUpdatable

    Public Enum MenuDisplayStyle
        Invoices = 0
        Projects = 1
        Board = 2
    End Enum

    Public Delegate Sub SetFocusedControlEventHandler(ByVal ctrl As enumFocusControl)

#Region " Updates "

    Private Delegate Sub dlgCloseWorkerWindow()

    Private Sub ToolStripMenuItem_Updates_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Updates.Click
        ' The server's update data is compared with the executing assembly, while the download
        ' below targets the entry assembly and uses the application icon.
        Dim UpdateXml As AppUpdateXml = AppUpdater.UpdateExistsOnServer(UpdateXmlLocation, Reflection.Assembly.GetExecutingAssembly)
        ' Only a Yes result starts the download; any other result leaves the installed application
        ' unchanged.
        Dim AcceptResult As DialogResult = New AppUpdateAcceptForm(Me, UpdateXml).ShowDialog(Context)
        If AcceptResult = DialogResult.Yes Then AppUpdater.DownloadUpdate(UpdateXml, Reflection.Assembly.GetEntryAssembly(), ApplicationIcon)
    End Sub

#End Region

#Region "Handlers"

    Private Sub ListTemplateViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListTemplateViewToolStripMenuItem.Click
        SharedSession.Session.Invoices.ShowCustomListTemplateList()
    End Sub

    Private Sub ListTemplateAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListTemplateAddToolStripMenuItem.Click
        SharedSession.Session.Invoices.ShowCustomListTemplateAdd()
    End Sub

    Private Sub NewsletterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewsletterToolStripMenuItem.Click
        Dim LinkUrl As String = SharedSession.Session.ApiClient.GetInvoiceConfigurationValueByKey("NEWSLETTER_LINK")
        ' The configured value is handed to the shell, which opens it with the default handler for
        ' that kind of link.
        Process.Start(LinkUrl)
    End Sub

    Private Sub FeedbackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FeedbackToolStripMenuItem.Click
        Dim LinkUrl As String

        ' Like "DK" has no wildcards, so only a key matching DK passes; any other key, including
        ' an empty one, gets the English survey link.
        If SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey Like "DK" Then
            LinkUrl = SharedSession.Session.ApiClient.GetInvoiceConfigurationValueByKey("SURVEY_LINK_DK")
        Else
            LinkUrl = SharedSession.Session.ApiClient.GetInvoiceConfigurationValueByKey("SURVEY_LINK_EN")
        End If

        Process.Start(LinkUrl)
    End Sub

    Private Async Sub MatchAdministrationToolstripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MatchAdministrationToolstripMenuItem.Click
        Dim matchView = New Syveza.BFOnline.Controls.frmMatchView()
        ' The view finishes its async setup before the current row is saved and the view is shown,
        ' owned by this control.
        Await matchView.Initialize("settings")
        SharedSession.Session.Invoices.SaveRowNow()
        matchView.Show(Me)
    End Sub

#End Region

End Class
