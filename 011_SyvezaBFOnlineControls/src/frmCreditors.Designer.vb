<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreditors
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblShk = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Creds = New Syveza.BFOnline.Controls.ctrlCreditors()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblShk})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 345)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(836, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblShk
        '
        Me.lblShk.Name = "lblShk"
        Me.lblShk.Size = New System.Drawing.Size(111, 17)
        Me.lblShk.Text = "ToolStripStatusLabel1"
        '
        'Creds
        '
        Me.Creds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Creds.Location = New System.Drawing.Point(0, 0)
        Me.Creds.Name = "Creds"
        Me.Creds.Size = New System.Drawing.Size(836, 345)
        Me.Creds.TabIndex = 0
        '
        'frmCreditors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(836, 367)
        Me.Controls.Add(Me.Creds)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmCreditors"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmCreditors"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Creds As Syveza.BFOnline.Controls.ctrlCreditors
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblShk As ToolStripStatusLabel
End Class
