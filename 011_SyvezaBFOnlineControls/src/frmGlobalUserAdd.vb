''' <summary>
''' Hosts CtrlGlobalUserAdd1 and closes either on Escape or when that control raises onClose.
''' </summary>
Public Class frmGlobalUserAdd
    Private Sub frmGlobalUserAdd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub CtrlGlobalUserAdd1_onClose() Handles CtrlGlobalUserAdd1.onClose
        Me.Close()
    End Sub
End Class
