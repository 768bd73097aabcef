Imports Syveza.SharedSession
Public Class frmAdminPassword
    Private Sub txtPwd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPwd.KeyDown
        ' Enter hashes the trimmed entry with MD5 and compares it to a fixed digest; a match
        ' closes with Yes, any other text with No.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If Session.Crypto.MD5(Me.txtPwd.Text.Trim) = "d125bcbaf78894a1a52779f3f7ac6168" Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Else
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
            Me.Close()
        End If
    End Sub
End Class
