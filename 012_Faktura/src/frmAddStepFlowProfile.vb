Imports Syveza
Imports Syveza.SharedSession
Imports SyveZa.BatchFlow4.Controls
Public Class frmAddStepFlowProfile
    ' ------------------------------------------------------------------------------------------
    ' Initialization code
    ' ------------------------------------------------------------------------------------------
    Public Sub Initialize(ByVal Profile As Entities.StepflowProfile)
        ' A null profile means a new profile is being added, so the caption uses the translated
        ' add text; otherwise the caption shows the existing profile's name.
        If Profile Is Nothing Then
            Me.Text = Session.Translate.GetText("STEPFLOW_ADD")
        Else
            Me.Text = Profile.Name
        End If
        Me.ctProfile.Initialize(Profile)
        ' Cancel is preset so that closing by any path other than the control's OK event, such as
        ' Escape or the window's close box, reports Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.ctProfile.Focus()
        ' Scaling runs last, after the control has been filled and focused.
        Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub frmAddStepFlowProfile_KeyDown( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape only closes the form, leaving the Cancel result preset in Initialize.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    Private Sub ctProfile_onCancel() Handles ctProfile.onCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctProfile_onOk() Handles ctProfile.onOk
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ctProfile_Load( _
    ByVal sender As Object, ByVal e As System.EventArgs) Handles ctProfile.Load

    End Sub

    ''' <summary>
    ''' The control reports name edits, keeping the caption in step with the name being typed.
    ''' </summary>
    Private Sub ctProfile_onNameChange(Name As String) Handles ctProfile.onNameChange
        Me.Text = Name
    End Sub
End Class
