''' <summary>
''' Shows the session's reports in a list view and lets the user add, edit or delete them. The
''' current report is held in _Item. The selection handler sets it from the chosen row's Tag, and
''' the add, edit, double-click, Enter and delete actions all work on it. Call initialize first to
''' fill the list. The list is rebuilt from the session after each edit dialog closes or a deletion
''' is confirmed.
''' </summary>
Public Class ctrlReports

    ''' <summary>
    ''' Holds the selected report or Nothing. btnAdd also sets it to a new report that is not yet in
    ''' the list.
    ''' </summary>
    Private _Item As Syveza.Entities.Report

    Public Sub initialize()
        ShowReports()
    End Sub

    Private Sub ShowReports()
        lw.Items.Clear()
        For Each r As Syveza.Entities.Report In SharedSession.Session.Reports.Items()
            Dim item = lw.Items.Add(r.KeyName)
            item.SubItems.Add(r.Description)
            ' The row keeps its report in Tag so a selection gets back the object directly.
            item.Tag = r
            item.ImageIndex = 0
        Next
    End Sub

    Private Sub lw_DoubleClick(sender As Object, e As System.EventArgs) Handles lw.DoubleClick
        EditSelected()
    End Sub

    Private Sub EditSelected()
        If IsNothing(_Item) = True Then Exit Sub

        Dim frm = New frmReportEdit
        frm.Initialize(_Item)
        frm.ShowDialog(Me)
        frm.Dispose()
        ShowReports()
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is consumed here so it only opens the editor.
            e.SuppressKeyPress = True
            EditSelected()
        End If
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lw.SelectedIndexChanged
        Try
            If lw.SelectedItems.Count > 0 Then
                _Item = lw.SelectedItems(0).Tag
                Exit Sub
            End If
        Catch
        End Try
        ' Reached when no row is selected or reading the Tag fails, so edit and delete then do
        ' nothing.
        _Item = Nothing
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim rep As New Syveza.Entities.Report
        ' The new report gets its own Id before the edit dialog receives it.
        rep.Id = System.Guid.NewGuid
        _Item = rep
        EditSelected()
    End Sub

    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click
        EditSelected()
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If IsNothing(_Item) = True Then Exit Sub

        If MessageBox.Show(SharedSession.Session.Translate.GetText("REPORT_DEL_ASK") & ControlChars.NewLine & _Item.KeyName,
                        SharedSession.Session.Translate.GetText("REPORT_DEL"),
                        MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            SharedSession.Session.Reports.Delete(_Item)
            ShowReports()
        End If
    End Sub

End Class
