''' <summary>
''' Shows every column translation in a grid bound to a DataSet and writes back only the rows that
''' changed. LoadData fetches fresh data and rebinds the grid. Save walks each row's state, calling
''' the matching add, delete or save method, and then AcceptChanges clears the pending state.
''' AskSave lets a host prompt before leaving, and Undo throws away edits by reloading. Initialize
''' must run first, because ds is Nothing until LoadData fills it.
''' </summary>
Public Class ctrlTranslateColumns
    Dim ds As System.Data.DataSet = Nothing

    Public Sub Initialize()
        btnUndo.Text = SharedSession.Session.Translate.GetText("UNDO")
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")

        LoadData()
    End Sub

    Private Sub LoadData()
        ' This replaces the whole DataSet, so any pending edits are discarded.
        ds = SharedSession.Session.Translate.GetAllColumnTranslations()

        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = ds.Tables(0)
        ' Columns 0 and 5 are hidden but stay bound, so Save can still read their fields.
        dg.Columns(0).Visible = False
        dg.Columns(5).Visible = False
    End Sub

    Public Sub AskSave()
        If ds.HasChanges() Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("SAVE_CHANGES") & "?", _
                                SharedSession.Session.Translate.GetText("SAVE_CHANGES"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Save()
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Public ReadOnly Property HasCHanges() As Boolean
        Get
            Return ds.HasChanges
        End Get
    End Property
    Public Sub Save()
        If Not ds.HasChanges() Then Exit Sub

        For Each ds_row As System.Data.DataRow In ds.Tables(0).Rows
            Select Case ds_row.RowState
                Case System.Data.DataRowState.Added
                    ' ADD
                    Dim TranslateId As Guid = Guid.NewGuid
                    ds_row("id") = TranslateId
                    SharedSession.Session.Translate.SaveColumnTranslation(TranslateId, ds_row("tablename").ToString, ds_row("columnname").ToString, ds_row("languagekey").ToString, ds_row("text").ToString)
                Case System.Data.DataRowState.Deleted
                    ' DELETE
                    Dim TranslateId As New Guid(ds_row("id", System.Data.DataRowVersion.Original).ToString)
                    SharedSession.Session.Translate.DeleteColumnTranslation(TranslateId)
                Case System.Data.DataRowState.Modified
                    ' MODIFY
                    Dim TranslateId As New Guid(ds_row("id").ToString)
                    SharedSession.Session.Translate.SaveColumnTranslation(TranslateId, ds_row("tablename").ToString, ds_row("columnname").ToString, ds_row("languagekey").ToString, ds_row("text").ToString)

            End Select
        Next

        ' Added and modified rows become Unchanged and deleted rows are removed, so a second Save
        ' sends nothing. If a call above throws, this line is not reached and the rows keep their
        ' states.
        ds.AcceptChanges()
    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        ' With no pending changes, the data reloads without asking.
        If ds.HasChanges Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("UNDO_CHANGES"), _
                               SharedSession.Session.Translate.GetText("UNDO"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                LoadData()
            End If
        Else
            LoadData()
        End If
    End Sub
End Class
