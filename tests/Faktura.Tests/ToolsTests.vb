Imports Faktura
Imports Syveza

''' <summary>
''' The tools area's items of the workspace's main menu (Administration, Tools, Help and the support
''' menus, these from behind their gate) against the server stand-in, fresh data for each test.
''' </summary>
Public Class ToolsTests
    Implements IDisposable

    Private ReadOnly Srv As New Server
    Private ReadOnly S As Session

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        S = Srv.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Srv.Dispose()
    End Sub

    Private Shared Function Page(frm As frmInvoicesFakturaer, caption As String) As DataTable
        Dim tab = frm.Tabs.TabPages.Cast(Of TabPage)().Single(Function(p) p.Text = caption)
        Return CType(CType(tab.Controls(0), DataGridView).DataSource, DataTable)
    End Function

    <Fact>
    Public Sub PagestatsShowsTheOpenInvoicesPastAndComingDue()
        S.Invoices.GetListByQuery("UPDATE Items SET Forfalds_dato = '2020-01-31' WHERE DocId = 1002")
        Using frm As New frmInvoicesFakturaer
            frm.Initialize()
            Dim past = Page(frm, "HistoryDue")
            Assert.Equal(New Date(2020, 1, 31), Assert.Single(past.Rows.Cast(Of DataRow)())("Due"))
            Assert.Equal(3480.5D, past.Rows(0)("Amount"))
            Dim coming = Page(frm, "FutureDue").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r("Amount"))).ToList()
            Assert.Contains(12500D, coming)
            Assert.DoesNotContain(3480.5D, coming)
        End Using
    End Sub
End Class
