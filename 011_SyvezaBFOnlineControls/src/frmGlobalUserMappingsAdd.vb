' Hosts the ctGlob control as a dialog whose DialogResult tells the caller how it ended: the
' control's onOK and onCancel events, or the Escape key, set the result and close the form.
Imports Syveza.BFOnline.Library
Public Class frmGlobalUserMappingsAdd
    Sub Initialize()

        ' Without a logged-on global user, ctGlob is left uninitialized and the form itself stays
        ' open.
        If SharedSession.Session.GlobalUsers.Current Is Nothing Then
            MessageBox.Show("You are not logged on with a global user", _
                            "Login", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ctGlob.Initialize()
        End If

    End Sub

    Private Sub frmGlobalUserMappingsAdd_KeyDown(ByVal sender As Object, _
                                                 ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then 'ESC
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub ctGlob_onCancel() Handles ctGlob.onCancel

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub ctGlob_onOK() Handles ctGlob.onOK

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
