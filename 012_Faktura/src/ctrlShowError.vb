Namespace Global.Syveza.BFOnline.Controls
    ''' <summary>
    ''' An error's message and details, with a button that closes the window showing it
    ''' (frmShowError). It lives in the namespace frmShowError names for it.
    ''' </summary>
    Public Class ctrlShowError
        Inherits UserControl

        Public Event onClose()

        Friend txtError As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
        Friend WithEvents btnClose As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}

        Public Sub New()
            Controls.Add(txtError)
            Controls.Add(btnClose)
        End Sub

        Public Sub SetError(ByVal Message As String, ByVal ex As Exception)
            txtError.Text = Message & If(ex Is Nothing, "", vbCrLf & vbCrLf & ex.ToString)
        End Sub

        Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
            RaiseEvent onClose()
        End Sub
    End Class
End Namespace
