''' <summary>
''' Edits the program's texts in every language (Translate.GetAllTranslations) on the first tab of
''' frmTranslateAllLanguages; changed texts are saved by id with Translate.SaveAppTranslation.
''' Rows are neither added nor deleted here.
''' </summary>
Public Class ctrlTranslateLanguage
    Inherits UserControl

    Private ds As DataSet = Nothing
    Private ReadOnly dg As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

    Public Sub New()
        Controls.Add(dg)
    End Sub

    Public Sub Initialize()
        ds = Session.Translate.GetAllTranslations()
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = ds.Tables(0)
        dg.Columns(0).Visible = False
    End Sub

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return ds IsNot Nothing AndAlso ds.HasChanges
        End Get
    End Property

    Public Sub Save()
        If Not HasChanges Then Exit Sub
        dg.EndEdit()
        For Each row As DataRow In ds.GetChanges(DataRowState.Modified).Tables(0).Rows
            Session.Translate.SaveAppTranslation(CType(row("id"), Guid), row("text").ToString)
        Next
        ds.AcceptChanges()
    End Sub
End Class
