<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGlobalUser
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelGlobalUser = New System.Windows.Forms.Panel()
        Me.lblGlobalUser = New System.Windows.Forms.Label()
        Me.ctxGlobal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PanelGlobalUser.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelGlobalUser
        '
        Me.PanelGlobalUser.BackColor = System.Drawing.Color.Transparent
        Me.PanelGlobalUser.Controls.Add(Me.lblGlobalUser)
        Me.PanelGlobalUser.Controls.Add(Me.PictureBox4)
        Me.PanelGlobalUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGlobalUser.Location = New System.Drawing.Point(0, 0)
        Me.PanelGlobalUser.Name = "PanelGlobalUser"
        Me.PanelGlobalUser.Size = New System.Drawing.Size(444, 117)
        Me.PanelGlobalUser.TabIndex = 4
        '
        'lblGlobalUser
        '
        Me.lblGlobalUser.BackColor = System.Drawing.Color.Transparent
        Me.lblGlobalUser.ContextMenuStrip = Me.ctxGlobal
        Me.lblGlobalUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGlobalUser.ForeColor = System.Drawing.Color.Black
        Me.lblGlobalUser.Location = New System.Drawing.Point(19, 0)
        Me.lblGlobalUser.Name = "lblGlobalUser"
        Me.lblGlobalUser.Size = New System.Drawing.Size(425, 117)
        Me.lblGlobalUser.TabIndex = 4
        Me.lblGlobalUser.Text = "UserName"
        Me.lblGlobalUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxGlobal
        '
        Me.ctxGlobal.Name = "ctxGlobal"
        Me.ctxGlobal.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ctxGlobal.Size = New System.Drawing.Size(61, 4)
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.ContextMenuStrip = Me.ctxGlobal
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox4.Image = My.Resources.Resources.ProtectFormHS
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(6, 6, 3, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Padding = New System.Windows.Forms.Padding(2, 2, 0, 0)
        Me.PictureBox4.Size = New System.Drawing.Size(19, 117)
        Me.PictureBox4.TabIndex = 3
        Me.PictureBox4.TabStop = False
        '
        'ctrlGlobalUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.ContextMenuStrip = Me.ctxGlobal
        Me.Controls.Add(Me.PanelGlobalUser)
        Me.Name = "ctrlGlobalUser"
        Me.Size = New System.Drawing.Size(444, 117)
        Me.PanelGlobalUser.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelGlobalUser As System.Windows.Forms.Panel
    Friend WithEvents lblGlobalUser As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents ctxGlobal As System.Windows.Forms.ContextMenuStrip
End Class
