' Dialog for choosing a stepflow profile from a tree control. Initialize must be called before
' showing it, to set the translated captions and load the tree. A pick arrives either through the
' tree's onSelected event or through OK with a tree selection; both store it in Selected and set
' DialogResult to OK. Cancel and Escape set DialogResult to Cancel, leaving Selected unchanged.
Imports Syveza

Public Class frmStepflowprofilesTree

#Region " Public properties "

    Public Property Selected As Syveza.Entities.StepflowProfile

#End Region

    Public Sub Initialize()

        SetCaptions()
        Me.ctTree.Initialize()

    End Sub

    Private Sub SetCaptions()
        Me.Text = SharedSession.Session.Translate.GetText("PROFILES")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctTree_Load(sender As Object, e As EventArgs) Handles ctTree.Load

    End Sub

    Private Sub ctTree_onSelected(p As Syveza.Entities.StepflowProfile) Handles ctTree.onSelected
        Me.Selected = p
        ' When shown with ShowDialog, setting DialogResult closes the dialog, so no Close call is
        ' needed here.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' With nothing selected, OK does nothing and the dialog stays open.
        If Not ctTree.Selected Is Nothing Then
            Me.Selected = ctTree.Selected
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub frmStepflowprofilesTree_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
