''' <summary>
''' The invoice due figures: invoices past due (Flow.Graph_HistoryDue) and coming due
''' (Flow.Graph_FutureDue), one tab each.
''' </summary>
Public Class frmInvoicesFakturaer
    Inherits Form

    Friend WithEvents Tabs As New TabControl With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Invoice Graf"
        Size = New Size(800, 500)
        Controls.Add(Tabs)
    End Sub

    Public Sub Initialize()
        ' Clearing the pages first lets Initialize run again without doubling the tabs, and each
        ' call fetches both datasets anew.
        Tabs.TabPages.Clear()
        AddPage("HistoryDue", Syveza.SharedSession.Session.Flow.Graph_HistoryDue())
        AddPage("FutureDue", Syveza.SharedSession.Session.Flow.Graph_FutureDue())
    End Sub

    Private Sub AddPage(ByVal Caption As String, ByVal Data As DataSet)
        Dim page As New TabPage(Caption)
        Dim dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        ' A null dataset, or one with no tables, leaves that tab's grid empty instead of failing;
        ' only the first table is shown.
        If Data IsNot Nothing AndAlso Data.Tables.Count > 0 Then dg.DataSource = Data.Tables(0)
        page.Controls.Add(dg)
        Tabs.TabPages.Add(page)
    End Sub
End Class
