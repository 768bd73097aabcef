''' <summary>
''' Window listing reports: Initialize sets the translated title and starts the embedded list
''' control, Escape closes the window, and F1 shows help keyed by the form's name.
''' </summary>
Public Class frmReportsList
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Sub Initialize()
        Me.Text = SharedSession.Session.Translate.GetText("REPORTS")
        Me.ctReports.initialize()
    End Sub

    Private Sub frmReportsList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
