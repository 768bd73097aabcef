Imports Syveza
Public Class ctrlEditConfiguration

    Private ds As DataSet
    Private _SuperAdmin As Boolean = False

    Public Sub Initialize(ByVal SuperAdmin As Boolean)
        _SuperAdmin = SuperAdmin
        If _SuperAdmin Then
            ds = SharedSession.Session.Configuration.GetConfiguration()
        Else
            ds = SharedSession.Session.Configuration.GetConfigurationUserEditable
        End If
        ' Indices follow the returned table's column order; of the first six, only column 2 stays
        ' editable.
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = ds.Tables(0)
        dg.Columns(0).Visible = False
        dg.Columns(1).ReadOnly = True
        dg.Columns(3).Visible = False
        dg.Columns(4).ReadOnly = True
        dg.Columns(5).ReadOnly = True
        ' Mono's grid shares the width among the visible Fill columns only on layout, not when a column is hidden.
        dg.PerformLayout()

        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")
        btnUndo.Text = SharedSession.Session.Translate.GetText("UNDO")
    End Sub

    Private Sub btnUndo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        If ds.HasChanges Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("UNDO_CHANGES"), SharedSession.Session.Translate.GetText("UNDO"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Initialize(_SuperAdmin)
            End If
        Else
            Initialize(_SuperAdmin)
        End If
    End Sub

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return ds.HasChanges
        End Get
    End Property

    Public Sub Save()
        If ds.HasChanges = False Then Exit Sub
        ' GetChanges holds only changed rows, so only those keys are written.
        For Each row As DataRow In ds.GetChanges.Tables(0).Rows
            SharedSession.Session.Configuration.SetKeyValue(row("keyname").ToString(), row("keyvalue").ToString)
        Next
        ds.AcceptChanges()

    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()

    End Sub

    Private Sub TxtSearchConfiguration_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchConfiguration.KeyDown
        If e.KeyCode = Keys.Return Then
            Dim searchText = txtSearchConfiguration.Text.ToLower.Trim()
            For r As Integer = 0 To dg.RowCount - 1
                ' Rows whose Description mentions category stay visible for any search; an empty
                ' search shows every row.
                If (dg.Rows(r).Cells("KeyName").Value.ToString().ToLower().Contains(searchText) = True Or dg.Rows(r).Cells("Description").Value.ToString.ToLower.Contains("category")) Then
                    dg.Rows(r).Visible = True
                Else
                    ' A row holding the current cell cannot be hidden, so the current cell is
                    ' cleared before hiding its row.
                    If r = dg.CurrentCellAddress.Y Then
                        dg.CurrentCell = Nothing
                    End If
                    ' Mono also refuses to hide the row its binding is positioned on, current cell or not:
                    ' the position moves to the next row, from the last row to the first one shown.
                    If dg.BindingContext(dg.DataSource).Position = r Then dg.BindingContext(dg.DataSource).Position = If(r < dg.RowCount - 1, r + 1, dg.Rows.GetFirstRow(DataGridViewElementStates.Visible))
                    dg.Rows(r).Visible = False
                End If
            Next
        End If
    End Sub

    Private Sub dg_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellValueChanged

            ' The grid's row, not the table's row of that index: the grid may be sorted.
            Dim row = CType(dg.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim keyname = row("keyname").ToString()
            Dim keyValue = row("keyvalue").ToString()
            If Not String.IsNullOrEmpty(keyname) Then SharedSession.Session.Configuration.SetKeyValue(keyname, keyValue)
            ' The value is already stored, so changes are accepted to keep Save and HasChanges
            ' from seeing it again. Only the row is accepted: Mono's grid rebuilds its rows when the
            ' whole table is accepted while it is still ending the cell's edit.
            row.AcceptChanges()
            ' Reapplies the current search filter after the edit.
            TxtSearchConfiguration_KeyDown(sender, New KeyEventArgs(Keys.Enter))

    End Sub

End Class
