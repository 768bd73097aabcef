''' <summary>
''' Hosts the jobs control: Initialize loads it and sets a translated title; Escape closes, F1 opens
''' help keyed by the form's Name.
''' </summary>
Public Class frmJobs
    Public Sub Initialize()
        ctJobs.Initialize()

        ' Установка заголовка 
        Me.Text = SharedSession.Session.Translate.GetText("JOBS")
    End Sub

    Private Sub frmJobs_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()

        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
