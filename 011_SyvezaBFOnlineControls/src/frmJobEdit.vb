' Edit dialog for one Job: Initialize titles the form with the job's name, passes the job to the
' embedded control and focuses it.
Imports Syveza.Entities

Public Class frmJobEdit
    Dim _Job As Job

    Public Sub Initialize(ByVal Job As Job)
        Me.Text = Job.Name

        ctJob.initialize(Job)
        ctJob.Select()
    End Sub
    Private Sub frmJobEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()

        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub ctJob_onCancel() Handles ctJob.onCancel
        ' Set before Close so the result is in place when ShowDialog returns.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctJob_onOK() Handles ctJob.onOK
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
