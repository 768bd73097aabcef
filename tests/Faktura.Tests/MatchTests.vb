Imports Faktura

''' <summary>
''' Administration ▸ Match administration opens the Match web app's settings in its window, on the
''' address the program builds from the seeded MATCH_INTERFACE_URL (the WebView2 stand-in shows it, renders no page).
''' </summary>
Public Class MatchTests
    Inherits FreshServerTests

    <Fact>
    Public Sub MatchAdministrationOpensTheMatchSettingsWithNoInvoice()
        Dim m = Workspace()
        Dim item = m.MainMenu.MenuStrip1.Items.OfType(Of ToolStripMenuItem)().
            SelectMany(Function(i) i.DropDownItems.OfType(Of ToolStripMenuItem)()).Single(Function(i) i.Name = "MatchAdministrationToolstripMenuItem")
        Assert.True(item.Available)
        item.PerformClick()
        Application.DoEvents()
        Using view = Application.OpenForms.OfType(Of Syveza.BFOnline.Controls.frmMatchView)().Single()
            Assert.True(view.Visible)
            Assert.Equal(Srv.Url & "/match/?loginToken=" & S.ApiClient.LoginToken.access_token & "&serial=10001&itemId=" & Guid.Empty.ToString() & "&target=settings",
                         view.Controls.Find("webView", True).Single().Text)
        End Using
        Assert.Empty(Srv.Errors)
    End Sub
End Class
