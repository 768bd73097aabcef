''' <summary>
''' Shows a message with a translated OK button, the given title and a system icon picked from
''' Status without regard to case. The status defaults to "Warning", and any unrecognised status
''' also falls back to the warning icon.
''' </summary>
Friend NotInheritable Class frmDialog

    Public Sub New(ByVal Message As String, ByVal Title As String, Optional ByVal Status As String = "Warning")
        InitializeComponent()

        Button.Text = SharedSession.Session.Translate.GetText("OK")
        Label.Text = Message

        Select Case Status.ToUpper
            Case "INFORMATION"
                PictureBox.Image = SystemIcons.Information.ToBitmap
            Case "ERROR"
                PictureBox.Image = SystemIcons.Error.ToBitmap
            Case "EXCLAMATION"
                PictureBox.Image = SystemIcons.Exclamation.ToBitmap
            Case "WARNING"
                PictureBox.Image = SystemIcons.Warning.ToBitmap
            Case Else
                PictureBox.Image = SystemIcons.Warning.ToBitmap
        End Select

        Me.Text = Title
    End Sub

End Class
