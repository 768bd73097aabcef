' Sets a translated title, initializes the profiles control and only then scales the form with the
' shared helper; Escape closes the form, and F1 shows help keyed by the form's name.
Imports Syveza.SharedSession
Imports SyveZa.BatchFlow4.Controls

Public Class frmEditStepFlowProfiles
    Public Sub Initialize()
        Me.Text = Session.Translate.GetText("STEPFLOW_EDITOR")
        ctlProfiles.Initialize()
        Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub frmEditStepFlowProfiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
