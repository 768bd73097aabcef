' A modal prompt that collects one non-blank line of text. Initialize sets the title, message and
' translated button captions, and disables OK while the box is empty; TextChanged then keeps OK
' enabled only while the trimmed text is non-empty. Enter on non-blank text, or the OK button,
' closes with DialogResult.OK. Escape or Cancel closes without setting a result, and Value returns
' the trimmed text.
Imports Syveza

Public Class frmInputbox

    Public Sub Initialize(ByVal Message As String, ByVal Title As String)
        Me.Text = Title
        Me.Label1.Text = Message
        Me.btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        Me.btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        btnOK.Enabled = (txtValue.Text.Trim <> "")
    End Sub

    Public ReadOnly Property Value() As String
        Get
            Return txtValue.Text.Trim
        End Get
    End Property

    Private Sub txtValue_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown
        ' And evaluates both sides; text of only spaces, such as "  ", trims to empty, so Enter
        ' does nothing.
        If txtValue.Text.Trim <> "" And e.KeyCode = Keys.Enter Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        If txtValue.Text.Trim <> "" Then btnOK.Enabled = True Else btnOK.Enabled = False
    End Sub

    Private Sub frmInputbox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
