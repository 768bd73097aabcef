''' <summary>
''' Hosts CtrlGlobalsUserOptions1 in a plain window: Initialize passes setup on to the control,
''' Escape or the control's onClose closes the form, and onFullnameChanged puts the given name in
''' the title bar.
''' </summary>
Public Class frmGlobalUserOptions
    Public Sub Initialize()

        CtrlGlobalsUserOptions1.Initialize()

    End Sub

    Private Sub frmGlobalUserOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then 'ESC
            Me.Close()
        End If
    End Sub

    Private Sub CtrlGlobalsUserOptions1_onClose() Handles CtrlGlobalsUserOptions1.onClose

        Me.Close()

    End Sub

    Private Sub CtrlGlobalsUserOptions1_onFullnameChanged(ByVal s As String) _
        Handles CtrlGlobalsUserOptions1.onFullnameChanged

        Me.Text = s

    End Sub

End Class
