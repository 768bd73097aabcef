''' <summary>
''' Icon picker dialog that fills its embedded control under a wait cursor when the form loads. OK
''' or a double-click on an image closes with DialogResult OK so the caller can read ImagePath from
''' the control, while Cancel and Escape close with Cancel.
''' </summary>
Public Class frmSelectIcon
    Private Sub frmSelectIcon_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Both statements after Then belong to the single-line If, so the form closes only when
        ' Escape is pressed.
        If e.KeyCode = Keys.Escape Then Me.DialogResult = System.Windows.Forms.DialogResult.Cancel : Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub frmSelectIcon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ctIcon.initialize()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctIcon_ImgDoubleClick() Handles ctIcon.ImgDoubleClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property ImagePath() As String
        Get
            Return Me.ctIcon.ImagePath
        End Get
    End Property

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
