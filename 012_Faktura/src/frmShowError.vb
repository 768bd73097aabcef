''' <summary>
''' Forwards a message and exception to the error control through SetError and closes when that
''' control raises onClose.
''' </summary>
Public Class frmShowError

    Public Sub SetError(ByVal Message As String, ByVal ex As Exception)
        ctrlError.SetError(Message, ex)
    End Sub

    Private Sub CtrlShowError1_onClose() Handles ctrlError.onClose
        Me.Close()
    End Sub

    Private Sub ctrlError_Load(sender As Object, e As EventArgs) Handles ctrlError.Load

    End Sub
End Class
