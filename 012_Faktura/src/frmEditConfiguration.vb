' Hosts the configuration control. Initialize passes the super-admin flag to the control and sets
' a translated title. Closing the form by any route, Escape included, asks whether to save, but
' only when the control reports changes.
Imports Syveza.SharedSession

Public Class frmEditConfiguration
    Public Sub Initialize(ByVal SuperAdmin As Boolean)
        ctlConfig.Initialize(SuperAdmin)
        Me.Text = Session.Translate.GetText("EDIT_CONFIG")
    End Sub

    Private Sub frmEditConfiguration_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ctlConfig.HasChanges Then
            If MessageBox.Show(Session.Translate.GetText("SAVE_CHANGES"), _
                               Session.Translate.GetText("SAVE_CHANGES"), _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                 = Windows.Forms.DialogResult.Yes Then
                ' Answering No closes without saving, and the close itself is never cancelled
                ' here.
                ctlConfig.Save()
            End If
        End If
    End Sub

    Private Sub frmEditConfiguration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
