''' <summary>
''' Dialog that wraps the ctProfile editor, either for adding a new profile (Profile is Nothing) or
''' for editing an existing one. Initialize titles the form and hands the profile to ctProfile. It
''' then presets DialogResult to Cancel, so only the control's onOk event reports OK.
''' </summary>
Public Class frmAddStepFlowProfile
    Public Sub Initialize(ByVal Profile As Entities.StepflowProfile)
        If Profile Is Nothing Then
            Me.Text = SharedSession.Session.Translate.GetText("STEPFLOW_ADD")
        Else
            Me.Text = Profile.Name
        End If

        ctProfile.Initialize(Profile)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ctProfile.Focus()
    End Sub

    Private Sub frmAddStepFlowProfile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub ctProfile_onCancel() Handles ctProfile.onCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctProfile_onOk() Handles ctProfile.onOk
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the title in step with the name typed into the editor.
    ''' </summary>
    Private Sub ctProfile_onNameChange(ByVal Name As String) Handles ctProfile.onNameChange
        Me.Text = Name
    End Sub
End Class
