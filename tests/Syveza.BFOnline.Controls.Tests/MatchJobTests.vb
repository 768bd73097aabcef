Imports Syveza.BFOnline.Controls

''' <summary>
''' The list's Requisition view and Match buttons open the Match web app's window on the
''' address the program builds from the seeded MATCH_INTERFACE_URL (the WebView2 stand-in shows it, renders no page).
''' </summary>
Partial Public Class ListJobTests

    ''' <summary>The list beside the folder tree, with the document pane below it, which shows the invoice picked.</summary>
    Private Function OpenWithDocumentPane(view As String) As ctrlDocument
        Open(view)
        Dim pane As New ctrlDocument With {.Dock = DockStyle.Bottom, .Height = 250}
        Screen.Controls.Add(pane)
        pane.Initialize(Guid.Empty, False)
        Application.DoEvents()
        Return pane
    End Function

    ''' <summary>Clicks the button and returns the address that the Match window it opened shows, closing the window.</summary>
    Private Shared Function MatchWindowAddress(button As ToolStripItem) As String
        button.PerformClick()
        Application.DoEvents()
        Using view = Application.OpenForms.OfType(Of frmMatchView)().Single()
            Assert.True(view.Visible)
            Return view.webView.Text
        End Using
    End Function

    ''' <summary>The seeded address with the login token, the company and the invoice filled in.</summary>
    Private Function MatchAddress(itemId As String) As String
        Return Server.Url & "/match/?loginToken=" & SharedSession.Session.ApiClient.LoginToken.access_token & "&serial=10001&itemId=" & itemId
    End Function

    <Fact>
    Public Sub RequisitionViewOpensTheMatchWindowOnTheInvoicesRequisitions()
        Open("INBOX")
        Pick(1002)
        Assert.True(List.btnRequisitionView.Available)
        Assert.Equal(MatchAddress("88888888-0000-0000-0000-000000001002") & "&target=requisition", MatchWindowAddress(List.btnRequisitionView))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub MatchShowsOnTheInvoiceToMatchAndOpensItsMatchWindow()
        OpenWithDocumentPane("ALL")
        Pick(999)
        Assert.True(List.btnMatch.Available)
        Assert.Equal(MatchAddress("88888888-0000-0000-0000-000000000999"), MatchWindowAddress(List.btnMatch))
        Pick(1003)
        Assert.False(List.btnMatch.Available)
        Assert.Empty(Server.Errors)
    End Sub
End Class
