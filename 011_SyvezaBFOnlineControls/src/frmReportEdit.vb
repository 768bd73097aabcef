''' <summary>
''' Dialog for editing a report: Initialize hands the report to the embedded control and sets
''' translated captions. OK saves what the control returns through the session and closes with
''' DialogResult OK, while Cancel or Escape close without saving.
''' </summary>
Public Class frmReportEdit
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmReportEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Public Sub Initialize(ByVal Report As Syveza.Entities.Report)
        ctReport.Initialize(Report)
        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        Me.Text = SharedSession.Session.Translate.GetText("EDIT_REPORT")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Save runs before DialogResult is set, so a save that throws leaves the dialog open
        ' without reporting OK.
        SharedSession.Session.Reports.Save(ctReport.Report())
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CtReport_Load(sender As Object, e As EventArgs) Handles ctReport.Load

    End Sub
End Class
