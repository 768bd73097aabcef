<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlListFieldsSetup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.lblRead = New System.Windows.Forms.Label()
        Me.lblWrite = New System.Windows.Forms.Label()
        Me.lblCreate = New System.Windows.Forms.Label()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.PanelFeatures = New System.Windows.Forms.Panel()
        Me.lblPLeft = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.PanelFeatures.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(828, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.lblTop)
        Me.Panel1.Controls.Add(Me.lblRight)
        Me.Panel1.Controls.Add(Me.lblLeft)
        Me.Panel1.Controls.Add(Me.lblRead)
        Me.Panel1.Controls.Add(Me.lblWrite)
        Me.Panel1.Controls.Add(Me.lblCreate)
        Me.Panel1.Controls.Add(Me.lblDelete)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(828, 19)
        Me.Panel1.TabIndex = 11
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Gray
        Me.lblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTop.Location = New System.Drawing.Point(1, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(826, 1)
        Me.lblTop.TabIndex = 8
        '
        'lblRight
        '
        Me.lblRight.BackColor = System.Drawing.Color.Gray
        Me.lblRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRight.Location = New System.Drawing.Point(827, 0)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(1, 19)
        Me.lblRight.TabIndex = 7
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Gray
        Me.lblLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(1, 19)
        Me.lblLeft.TabIndex = 6
        '
        'lblRead
        '
        Me.lblRead.AutoSize = True
        Me.lblRead.Location = New System.Drawing.Point(4, 3)
        Me.lblRead.Name = "lblRead"
        Me.lblRead.Size = New System.Drawing.Size(39, 13)
        Me.lblRead.TabIndex = 1
        Me.lblRead.Text = "_Read"
        '
        'lblWrite
        '
        Me.lblWrite.AutoSize = True
        Me.lblWrite.Location = New System.Drawing.Point(170, 3)
        Me.lblWrite.Name = "lblWrite"
        Me.lblWrite.Size = New System.Drawing.Size(38, 13)
        Me.lblWrite.TabIndex = 2
        Me.lblWrite.Text = "_Write"
        '
        'lblCreate
        '
        Me.lblCreate.AutoSize = True
        Me.lblCreate.Location = New System.Drawing.Point(485, 3)
        Me.lblCreate.Name = "lblCreate"
        Me.lblCreate.Size = New System.Drawing.Size(44, 13)
        Me.lblCreate.TabIndex = 4
        Me.lblCreate.Text = "_Create"
        '
        'lblDelete
        '
        Me.lblDelete.AutoSize = True
        Me.lblDelete.Location = New System.Drawing.Point(390, 3)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(44, 13)
        Me.lblDelete.TabIndex = 3
        Me.lblDelete.Text = "_Delete"
        '
        'PanelFeatures
        '
        Me.PanelFeatures.AutoScroll = True
        Me.PanelFeatures.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelFeatures.Controls.Add(Me.lblPLeft)
        Me.PanelFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFeatures.Location = New System.Drawing.Point(0, 44)
        Me.PanelFeatures.Name = "PanelFeatures"
        Me.PanelFeatures.Size = New System.Drawing.Size(828, 228)
        Me.PanelFeatures.TabIndex = 12
        '
        'lblPLeft
        '
        Me.lblPLeft.BackColor = System.Drawing.Color.Gray
        Me.lblPLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblPLeft.Name = "lblPLeft"
        Me.lblPLeft.Size = New System.Drawing.Size(1, 228)
        Me.lblPLeft.TabIndex = 0
        Me.lblPLeft.Visible = False
        '
        'ctrlListFieldsSetup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelFeatures)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctrlListFieldsSetup"
        Me.Size = New System.Drawing.Size(828, 272)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelFeatures.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblTop As Label
    Friend WithEvents lblRight As Label
    Friend WithEvents lblLeft As Label
    Friend WithEvents lblRead As Label
    Friend WithEvents lblWrite As Label
    Friend WithEvents lblCreate As Label
    Friend WithEvents lblDelete As Label
    Friend WithEvents PanelFeatures As Panel
    Friend WithEvents lblPLeft As Label
End Class
