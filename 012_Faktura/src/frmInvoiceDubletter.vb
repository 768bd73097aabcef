' A dialog that hosts the ctDub control for a document. Initialize(DocId) passes the id to ctDub,
' sets the translated title and scales the form; the parameterless overload uses Guid.Empty. On
' ctDub's onOk event or on Escape, the form closes with DialogResult.OK only if ctDub.ReloadList
' is true, so the caller knows to reload its list.
Imports Syveza

Public Class frmInvoiceDubletter
    Private Sub frmInvoiceDubletter_FormClosed(ByVal Sender As System.Object, ByVal Argument As FormClosedEventArgs) Handles Me.FormClosed
        ' ctDub is disposed here as the form closes, so it must not be used after FormClosed.
        ctDub.Dispose()
    End Sub

    Public Sub Initialize()
        Initialize(Guid.Empty)
        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub
    Public Sub Initialize(ByVal DocId As Guid)
        ctDub.Initialize(DocId)
        Me.Text = SharedSession.Session.Translate.GetText("DUBLICATED")
        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub ctDub_onOk() Handles ctDub.onOk
        If ctDub.ReloadList = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub frmInvoiceDubletter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If ctDub.ReloadList = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
            Me.Close()
        End If
    End Sub
End Class
