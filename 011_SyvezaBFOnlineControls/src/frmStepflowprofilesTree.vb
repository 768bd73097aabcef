' Dialog for choosing a StepflowProfile from ctTree; Initialize must run before showing it to set
' translated captions and initialize the tree. Selected receives the choice from the tree's
' onSelected event or from OK, while Cancel and Escape close with DialogResult.Cancel.
Imports Syveza.Entities

Public Class frmStepflowprofilesTree

    Private _Selected As StepflowProfile
    Public Property Selected() As StepflowProfile
        Get
            Return _Selected
        End Get
        Set(ByVal value As StepflowProfile)
            _Selected = value
        End Set
    End Property

    Public Sub Initialize()
        SetCaptions()
        ctTree.Initialize()
    End Sub

    Private Sub SetCaptions()
        Me.Text = SharedSession.Session.Translate.GetText("PROFILES")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctTree_onSelected(p As StepflowProfile) Handles ctTree.onSelected
        Selected = p
        ' No Close call here; when the form is shown modally, assigning DialogResult is what ends
        ' it.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' With nothing selected in the tree, OK does nothing and the dialog stays open.
        If Not ctTree.Selected Is Nothing Then
            Selected = ctTree.Selected
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub frmStepflowprofilesTree_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
