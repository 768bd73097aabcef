Imports Syveza.SharedSession
Public Class frmAddServerItem
    Private Sub CtrlAddServerItem1_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles CtrlAddServerItem1.Load

    End Sub

    ''' <summary>
    ''' The control's cancel event ends the dialog with Cancel, so the caller can tell it apart from
    ''' a confirmed entry.
    ''' </summary>
    Private Sub CtrlAddServerItem1_onCancel() Handles CtrlAddServerItem1.onCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK tells the caller the control accepted its input; the form itself keeps no data.
    ''' </summary>
    Private Sub CtrlAddServerItem1_onOK() Handles CtrlAddServerItem1.onOK
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAddServerItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes without setting a result explicitly, unlike the control's own buttons.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 opens help keyed by the form's Name.
            Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub
End Class
