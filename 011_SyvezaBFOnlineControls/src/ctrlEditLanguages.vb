' Initialize sets translated captions, then loads all languages from the shared session's
' Translate service and binds the first table to dg. Edits stay in the DataSet ds until Save
' writes every row back through SaveLanguage. Adding and deleting both call LoadLanguages
' afterwards, so the bound table is rebuilt. Deleting uses _RowIndex, which dg_RowEnter keeps
' pointing at a row of ds.Tables(0).
Imports System.ComponentModel
Imports Syveza.BFOnline
Imports Syveza.BFOnline.Library
Public Class ctrlEditLanguages
    ''' <summary>
    ''' Nothing until LoadLanguages runs; Save checks for that.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Row index into ds.Tables(0).Rows; it starts at 0, so deleting before any row is entered
    ''' targets the first row.
    ''' </summary>
    Dim _RowIndex As Integer = 0

    Public Sub Initialize()
        SetCaptions()
        LoadLanguages()
    End Sub

    Private Sub LoadLanguages()
        ' Each call replaces ds, so unsaved edits are lost when adding or deleting reloads.
        ds = SharedSession.Session.Translate.GetAllLanguages()
        ' The column indexes below assume the column order of the first table GetAllLanguages
        ' returns.
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = ds.Tables(0)
        dg.Columns(0).Visible = False
        dg.Columns(1).ReadOnly = True
        dg.Columns(1).HeaderText = SharedSession.Session.Translate.GetText("LANGUAGE")
        dg.Columns(2).HeaderText = SharedSession.Session.Translate.GetText("NAME")
        dg.Columns(2).AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        dg.Columns(3).HeaderText = SharedSession.Session.Translate.GetText("ACTIVE")
    End Sub
    Private Sub SetCaptions()
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")
        btnSave.ToolTipText = SharedSession.Session.Translate.GetText("SAVE")
        btnAddLanguage.Text = SharedSession.Session.Translate.GetText("NEW_LANGUAGE")
        btnAddLanguage.ToolTipText = SharedSession.Session.Translate.GetText("NEW_LANGUAGE")
    End Sub

    Private Sub btnAddLanguage_Click(sender As Object, e As EventArgs) Handles btnAddLanguage.Click
        Dim frmAddLanguage As New frmAddLanguage
        frmAddLanguage.ShowDialog(Me)
        frmAddLanguage.Dispose()
        LoadLanguages()
    End Sub

    Public Sub Save()
        If ds IsNot Nothing Then
            ' Rows are marked unchanged first, and the loop then saves every row whether or not it
            ' was edited.
            ds.AcceptChanges()
            For Each r As DataRow In ds.Tables(0).Rows
                ' These casts need a Guid id and a Boolean isactive; a DBNull value throws here.
                Dim id As Guid = CType(r("id"), Guid)
                Dim isActive As Boolean = CType(r("isactive"), Boolean)
                Dim name As String = r("name").ToString
                SharedSession.Session.Translate.SaveLanguage(id, isActive, name)
            Next
        End If
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            If MessageBox.Show(SharedSession.Session.Translate.GetText("DELETE_LANGUAGE_WARNING", ds.Tables(0).Rows(_RowIndex)("name").ToString),
                    SharedSession.Session.Translate.GetText("DELETE_LANGUAGE"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                ' Deletion is keyed on the languagekey column, while Save uses id.
                SharedSession.Session.Translate.DeleteLanguage(ds.Tables(0).Rows(_RowIndex)("languagekey").ToString)
                LoadLanguages()
            End If
        Catch ex As Exception
            ' Any exception in the confirm or delete steps is shown here instead of propagating.
            MessageBox.Show(ex.Message, SharedSession.Session.Translate.GetText("DELETE_LANGUAGE"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub

    Private Sub dg_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.RowEnter
        ' Store the table row index behind this grid row, so sorting the grid does not change it.
        Dim drv As DataRowView = TryCast(dg.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ' For example, after sorting, grid row 0 may hold table row 2, so IndexOf returns 2; when
        ' there is no DataRowView, the grid index is used.
        If drv IsNot Nothing Then _RowIndex = ds.Tables(0).Rows.IndexOf(drv.Row) Else _RowIndex = e.RowIndex
    End Sub
End Class
