''' <summary>
''' Dialog around an embedded message control: Message passes through to that control, WindowTitle
''' to the form caption and Caption to a label. The control's OK and Cancel events set the matching
''' DialogResult, which closes a modally shown form. Escape sets Cancel and also closes explicitly.
''' </summary>
Public Class frmGetUserMessage
  Property Message() As String
    Get
      Return ctlMessage.Message
    End Get
    Set(ByVal value As String)
      ctlMessage.Message = value
    End Set
  End Property

  Property WindowTitle As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

  Property Caption As String
    Get
      Return lblCaption.Text
    End Get
    Set(ByVal Value As String)
      lblCaption.Text = Value
    End Set
  End Property

  Private Sub ctlMessage_Cancel() Handles ctlMessage.Cancel
    DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub ctlMessage_OK() Handles ctlMessage.OK
    DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub frmGetUserMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      DialogResult = System.Windows.Forms.DialogResult.Cancel
      Close()
    End If
  End Sub
End Class
