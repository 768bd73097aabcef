' A modal dialog lets the user pick a stepflow profile, optionally for a named creditor, and
' returns it through SelectedProfile with DialogResult OK. A profile can arrive in two ways. The
' chooser's own selection event closes the dialog at once. The OK button closes it too, and can
' also save the pick as that creditor's default flow. Initialize must run before the dialog is
' shown, because it sets the captions and passes the creditor name to the chooser.
Imports Syveza.Entities

Public Class frmFlowSelector
    Private _CreditorName As String = String.Empty
    Private _Flow As StepflowProfile = Nothing

    Public Sub Initialize(CreditorName As String)
        _CreditorName = CreditorName

        ' When the name is blank or only whitespace, the default checkbox is hidden, so the
        ' creditor save in btnOk_Click cannot be triggered.
        If CreditorName.Trim <> "" Then
            Me.Text = SharedSession.Session.Translate.GetText("CHOOSEFLOW") & " [" & CreditorName & "]"
            chkSetDefault.Text = SharedSession.Session.Translate.GetText("SETDEFULTCREDFLOW", CreditorName)
        Else
            Me.Text = SharedSession.Session.Translate.GetText("CHOOSEFLOW")
            chkSetDefault.Visible = False
        End If

        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")

        FlowChooser.Initialize(CreditorName)

        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Public ReadOnly Property SelectedProfile As StepflowProfile
        Get
            Return _Flow
        End Get
    End Property

    Private Sub SendSelected()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This path skips the default checkbox entirely, so a profile chosen here is never saved as
    ''' the creditor's default.
    ''' </summary>
    Private Sub FlowChooser_onSelectProfile() Handles FlowChooser.onSelectProfile
        _Flow = FlowChooser.SelectedProfile
        SendSelected()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Without a chosen profile the click is ignored and the dialog stays open.
        If FlowChooser.SelectedProfile Is Nothing Then Exit Sub
        _Flow = FlowChooser.SelectedProfile

        If chkSetDefault.Checked Then
            Dim Creditor = Syveza.SharedSession.Session.Creditors.GetByName(_CreditorName)
            ' If no creditor matches the name, nothing is saved, but the selected profile is still
            ' returned.
            If Creditor IsNot Nothing Then
                Creditor.FlowProfileId = _Flow.Id
                Syveza.SharedSession.Session.Creditors.Save(Creditor)
            End If
        End If

        SendSelected()
    End Sub

    Private Sub frmFlowSelector_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes without setting DialogResult; a modally shown form closed this way reports
        ' Cancel, and SelectedProfile keeps whatever was set before.
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Syveza.SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
