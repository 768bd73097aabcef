' A dialog around ctrlMerge. The caller sets SelectedAttachments before calling initialize, and
' the control's OK and Cancel events become the DialogResult, which ends a modal ShowDialog.
Imports SharedSession

Public Class frmMergeDocuments

    Public SelectedAttachments As List(Of Guid)

    Public Sub initialize()
        Me.Text = Session.Translate.GetText("CHOOSE_DOCUMENT_TO_ATTACH")
        Me.ctrlMerge.SelectedAttachments = SelectedAttachments
        Me.ctrlMerge.initialize()
        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub ctrlMerge_onOk() Handles ctrlMerge.onOk
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ctrlMerge_onCancel() Handles ctrlMerge.onCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
