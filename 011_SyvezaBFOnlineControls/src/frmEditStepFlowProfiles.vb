''' <summary>
''' Hosts the profiles control for editing step flows: Initialize sets the translated caption and
''' loads ctlProfiles; Escape closes and F1 shows help.
''' </summary>
Public Class frmEditStepFlowProfiles
    Public Sub Initialize()
        Me.Text = SharedSession.Session.Translate.GetText("STEPFLOW_EDITOR")
        ctlProfiles.Initialize()
    End Sub

    Private Sub frmEditStepFlowProfiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
