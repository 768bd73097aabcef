Imports Syveza.BFOnline.Library.DTO

''' <summary>
''' Lists the earlier exports of documents that are exported again (one row per document and
''' integration, labelled with the document) and exports the checked rows again to their
''' integration. Preselect sets whether the rows start checked. OK closes only after exporting.
''' </summary>
Public Class frmExportInfoSelector
    Inherits Form

    Private ReadOnly _Exports As List(Of ExportStatusInfo)
    Private ReadOnly dg As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}

    Public Sub New(Exports As List(Of ExportStatusInfo), Preselect As Boolean)
        _Exports = Exports
        For Each e In _Exports
            e.Selected = Preselect
        Next
        Text = Session.Translate.GetText("ATTAIN_EXPORT")
        Size = New Size(800, 400)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(dg)
        Controls.Add(FieldTable.ButtonRow(("CANCEL", AddressOf Close), ("OK", AddressOf ExportSelected)))
        dg.DataSource = _Exports
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        For Each c As DataGridViewColumn In dg.Columns
            c.ReadOnly = c.DataPropertyName <> "Selected"
        Next
        dg.Columns("ExportStatusId").Visible = False
        dg.Columns("ItemId").Visible = False
    End Sub

    Private Sub ExportSelected()
        dg.EndEdit()
        For Each e In _Exports.Where(Function(x) x.Selected)
            Session.ApiClient.ReExportItem(e.ItemId, e.IntegrationTypeId)
            Session.Flow.AddHistoryEvent(e.ItemId, HistoryEvent.ExportReady, "")
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
