''' <summary>
''' A text box for a message the user types, with OK and Cancel.
''' </summary>
Public Class ctrlGetUserMessage
    Inherits UserControl

    Public Event OK()
    Public Event Cancel()

    ''' <summary>
    ''' Multiline with a vertical scrollbar, so longer messages can be typed and scrolled.
    ''' </summary>
    Friend WithEvents txtMessage As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right}

    Public Sub New()
        ' Controls added later are docked first, so Cancel sits at the right edge with OK to its
        ' left.
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
        buttons.Controls.Add(btnOk)
        buttons.Controls.Add(btnCancel)
        ' The text box is added before the panel, so the panel takes the bottom and the text box
        ' fills the rest.
        Controls.Add(txtMessage)
        Controls.Add(buttons)
    End Sub

    ''' <summary>
    ''' The OK and Cancel events carry no arguments, so a host reads the typed text through this
    ''' property.
    ''' </summary>
    Public Property Message As String
        Get
            Return txtMessage.Text
        End Get
        Set(value As String)
            txtMessage.Text = value
        End Set
    End Property

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        RaiseEvent OK()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent Cancel()
    End Sub
End Class
