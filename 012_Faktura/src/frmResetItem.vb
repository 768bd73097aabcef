' Dialog that takes a document id typed by the user, asks for Yes/No confirmation, then has the
' shared session's flow reset that item and reports it. Escape closes the dialog and F1 opens help
' keyed by the form's name.
Imports System.Windows.Forms

Public Class frmResetItem
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Stays 0 unless the text converts, so empty or non-numeric input skips the reset below
        ' without any message.
        Dim DocId As Integer = 0

        If IsNumeric(txtDocId.Text) Then
            Try
                ' IsNumeric can accept text that CInt cannot hold, such as a value beyond the
                ' Integer range; the conversion then throws and the click ends silently.
                DocId = CInt(txtDocId.Text)
            Catch ex As Exception
                Return
            End Try
        End If

        ' Zero and negative ids are ignored silently.
        If DocId > 0 Then
            If MessageBox.Show("Are you sure that you whant to reset this Item?", "Reset Item", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                Syveza.SharedSession.Session.Flow.ResetItem(DocId)
                MessageBox.Show("Item " & DocId.ToString & " was reset.", "Reset Item", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmResetItem_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Syveza.SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
