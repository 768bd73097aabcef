Imports Syveza

Public Class ctrlPop3Servers
    Private bs As New BindingSource

    Public Sub Initialize()
        bs.DataSource = SharedSession.Session.POP3Servers.Items
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = bs
        ' The bound items must expose an Id property, or Columns returns Nothing and this line
        ' throws.
        dg.Columns("Id").Visible = False
        ' Mono's grid shares the width among the visible Fill columns only on layout, not when a column is hidden.
        dg.PerformLayout()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub Save()
        SharedSession.Session.POP3Servers.SaveAll()
    End Sub

    Private Sub dg_DefaultValuesNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dg.DefaultValuesNeeded
        ' Each new row gets a fresh Guid so added servers have an id before saving.
        e.Row.Cells("Id").Value = Guid.NewGuid
    End Sub

    Private Sub btnReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReload.Click
        SharedSession.Session.POP3Servers.ClearCache()
        Initialize()
    End Sub
End Class
