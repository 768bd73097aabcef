Imports Syveza.Entities
Imports Syveza.SharedSession
Public Class ctrlEditColumnsProfiles

    Sub Initialize()
        SetBindings()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        SetBindings()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim columnProfile = New EditColumnProfile(Session)
        columnProfile.Id = Guid.NewGuid
        columnProfile.ProfileName = "NEW ITEM"
        Session.EditColumnsProfiles.Add(columnProfile)
        SetBindings()

    End Sub
    Private Sub SetBindings()
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        ' Clearing first forces a rebind. The grid gets a copy of the list: Mono keeps the binding of
        ' the same list object at its old position, past the end once the last profile is deleted.
        dg.DataSource = Nothing
        dg.DataSource = Session.EditColumnsProfiles.Items.ToList()
        ' Columns are regenerated on every bind, so Id must be hidden each time; it stays in the
        ' grid for GetCurrentId.
        dg.Columns("Id").Visible = False
        ' Mono's grid shares the width among the visible Fill columns only on layout, not when a column is hidden.
        dg.PerformLayout()
    End Sub

    Private Sub btnDElete_Click(sender As Object, e As EventArgs) Handles btnDElete.Click
        Dim itemId = GetCurrentId()
        Dim columnProfile = Session.EditColumnsProfiles.Item(itemId)
        If MessageBox.Show("Delete '" & columnProfile.ViewName & "'?", "Delete profile", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Session.EditColumnsProfiles.Remove(columnProfile)
            SetBindings()
        End If
    End Sub

    ''' <summary>
    ''' Guid.Empty when the grid is empty, has no current cell, or the Id cell does not cast.
    ''' </summary>
    Private Function GetCurrentId() As Guid
        If dg.RowCount = 0 Then Return Guid.Empty
        If dg.CurrentCell Is Nothing Then Return Guid.Empty
        Try
            Return CType(dg.CurrentRow.Cells("Id").Value, Guid)
        Catch ex As Exception
            Return Guid.Empty
        End Try
    End Function

    Private Sub btnProperties_Click(sender As Object, e As EventArgs) Handles btnProperties.Click
        Try
            Dim itemId = GetCurrentId()
            Dim columnProfile = Session.EditColumnsProfiles.Item(itemId)

            Using fm = New frmPropertyEditor()
                fm.Initialize(columnProfile)
                fm.ShowDialog(Me)
                ' Save runs however the dialog was closed.
                columnProfile = CType(fm.SelectedObject, EditColumnProfile)
            End Using
            columnProfile.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Properties", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
