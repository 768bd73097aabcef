<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetUserMessage
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.ctlMessage = New Faktura.ctrlGetUserMessage()
    Me.lblCaption = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'ctlMessage
    '
    Me.ctlMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlMessage.Location = New System.Drawing.Point(5, 29)
    Me.ctlMessage.Message = ""
    Me.ctlMessage.Name = "ctlMessage"
    Me.ctlMessage.Size = New System.Drawing.Size(299, 138)
    Me.ctlMessage.TabIndex = 0
    '
    'lblCaption
    '
    Me.lblCaption.AutoSize = True
    Me.lblCaption.Location = New System.Drawing.Point(13, 10)
    Me.lblCaption.Name = "lblCaption"
    Me.lblCaption.Size = New System.Drawing.Size(49, 13)
    Me.lblCaption.TabIndex = 1
    Me.lblCaption.Text = "_Caption"
    '
    'frmGetUserMessage
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.ClientSize = New System.Drawing.Size(313, 171)
    Me.Controls.Add(Me.lblCaption)
    Me.Controls.Add(Me.ctlMessage)
    Me.KeyPreview = True
    Me.MinimizeBox = False
    Me.Name = "frmGetUserMessage"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "_GetUserMessage"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ctlMessage As Faktura.ctrlGetUserMessage
  Friend WithEvents lblCaption As System.Windows.Forms.Label
End Class
