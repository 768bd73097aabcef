''' <summary>
''' Shows a message and asks whether to go on: the button named by ContinueText closes with Yes,
''' Cancel (or Escape) with Cancel.
''' </summary>
Friend NotInheritable Class frmDialogOptional
    Inherits Form

    Public Sub New(ByVal Message As String, ByVal Title As String, ByVal ContinueText As String)
        Text = Title
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        StartPosition = FormStartPosition.CenterParent
        ' Two columns: the icon sits in the first cell and the message in the second, and the
        ' button row then goes on the next row spanning both.
        Dim layout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Padding = New Padding(10)}
        layout.Controls.Add(New PictureBox With {.Image = SystemIcons.Question.ToBitmap, .Size = New Size(32, 32)})
        ' A height of 0 leaves the height free, so long messages wrap at 600 pixels and the label
        ' grows downward.
        layout.Controls.Add(New Label With {.Text = Message, .AutoSize = True, .MaximumSize = New Size(600, 0)})
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Anchor = AnchorStyles.Right}
        Dim cancel As New Button With {.Text = Session.Translate.GetText("CANCEL"), .DialogResult = DialogResult.Cancel, .AutoSize = True}
        Dim go As New Button With {.Text = ContinueText, .DialogResult = DialogResult.Yes, .AutoSize = True}
        ' RightToLeft puts Cancel at the right edge and the continue button to its left.
        buttons.Controls.AddRange({cancel, go})
        layout.Controls.Add(buttons)
        layout.SetColumnSpan(buttons, 2)
        Controls.Add(layout)
        ' Enter presses the continue button and Escape the cancel button. Each button's
        ' DialogResult closes the dialog with Yes or Cancel.
        AcceptButton = go
        CancelButton = cancel
    End Sub
End Class
