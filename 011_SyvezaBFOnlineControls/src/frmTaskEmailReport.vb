' Hosts the ctTask control in a dialog that edits an EmailReport task. Callers run Initialize,
' show the form, and read SelectedTask after an OK result. The control's onOK and onCancel events
' set DialogResult and close the form.
Imports Syveza.Entities.Tasks

Public Class frmTaskEmailReport
    Public ReadOnly Property SelectedTask As EmailReport
        Get
            Return ctTask.SelectedTask
        End Get
    End Property
    Public Sub Initialize(Task As EmailReport)
        ctTask.Initialize(Task)
    End Sub

    Private Sub frmTaskEmailReport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form without setting DialogResult, unlike the control's onCancel path.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.F1 Then
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub
    Private Sub ctTask_onCancel() Handles ctTask.onCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ctTask_onOK() Handles ctTask.onOK
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
