Imports System.IO
Imports Faktura
Imports Syveza.BatchFlow4.Updater

Partial Public Class FakturaTests
    ''' <summary>
    ''' Help ▸ Update: the server's update.xml names a newer version, so the item offers it; the package
    ''' fetched from the server is checked against the MD5 that update.xml gives, and one that differs is
    ''' refused with the updater's text.
    ''' </summary>
    <Fact>
    Public Sub HelpUpdateOffersTheServersNewerVersionAndRefusesAPackageNotMatchingItsChecksum()
        Dim m As MasterControl_Invoices = Nothing
        Using OpenWorkspace(m)
            Assert.True(m.MainMenu.ToolStripMenuItem_Updates.Enabled)
            Assert.Equal("Update menu(1)", m.MainMenu.ToolStripMenuItem_Updates.Text)
            Dim update = AppUpdater.UpdateExistsOnServer(m.MainMenu.UpdateXmlLocation, GetType(ctrlMainMenu).Assembly)
            File.AppendAllText(Directory.GetFiles(Path.Combine(Srv.DataFolder, "update"), "*.zip").Single(), "changed")

            Dim folder = Path.GetDirectoryName(GetType(ctrlMainMenu).Assembly.Location)
            Dim before = Directory.GetFiles(folder)
            Dim seen As New List(Of String)
            Using t As New Timer With {.Interval = 50}
                AddHandler t.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso TypeOf x IsNot AppUpdateDownloadForm).ToList()
                                           seen.Add(f.Text)
                                           f.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
                t.Start()
                AppUpdater.DownloadUpdate(update, GetType(ctrlMainMenu).Assembly, Nothing)
            End Using
            Assert.Equal({"Update error"}, seen)
            For Each f In Directory.GetFiles(folder).Except(before)
                File.Delete(f)
            Next
        End Using
    End Sub
End Class
