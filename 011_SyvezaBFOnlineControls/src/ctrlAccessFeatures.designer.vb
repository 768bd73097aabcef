<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlAccessFeatures
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblRead = New System.Windows.Forms.Label()
        Me.lblWrite = New System.Windows.Forms.Label()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.lblCreate = New System.Windows.Forms.Label()
        Me.lblExecute = New System.Windows.Forms.Label()
        Me.PanelFeatures = New System.Windows.Forms.Panel()
        Me.lblPLeft = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.PanelFeatures.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRead
        '
        Me.lblRead.AutoSize = True
        Me.lblRead.Location = New System.Drawing.Point(233, 3)
        Me.lblRead.Name = "lblRead"
        Me.lblRead.Size = New System.Drawing.Size(39, 13)
        Me.lblRead.TabIndex = 1
        Me.lblRead.Text = "_Read"
        '
        'lblWrite
        '
        Me.lblWrite.AutoSize = True
        Me.lblWrite.Location = New System.Drawing.Point(340, 3)
        Me.lblWrite.Name = "lblWrite"
        Me.lblWrite.Size = New System.Drawing.Size(38, 13)
        Me.lblWrite.TabIndex = 2
        Me.lblWrite.Text = "_Write"
        '
        'lblDelete
        '
        Me.lblDelete.AutoSize = True
        Me.lblDelete.Location = New System.Drawing.Point(441, 3)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(44, 13)
        Me.lblDelete.TabIndex = 3
        Me.lblDelete.Text = "_Delete"
        '
        'lblCreate
        '
        Me.lblCreate.AutoSize = True
        Me.lblCreate.Location = New System.Drawing.Point(552, 3)
        Me.lblCreate.Name = "lblCreate"
        Me.lblCreate.Size = New System.Drawing.Size(44, 13)
        Me.lblCreate.TabIndex = 4
        Me.lblCreate.Text = "_Create"
        '
        'lblExecute
        '
        Me.lblExecute.AutoSize = True
        Me.lblExecute.Location = New System.Drawing.Point(659, 3)
        Me.lblExecute.Name = "lblExecute"
        Me.lblExecute.Size = New System.Drawing.Size(52, 13)
        Me.lblExecute.TabIndex = 5
        Me.lblExecute.Text = "_Execute"
        '
        'PanelFeatures
        '
        Me.PanelFeatures.AutoScroll = True
        Me.PanelFeatures.AutoSize = True
        Me.PanelFeatures.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelFeatures.Controls.Add(Me.lblPLeft)
        Me.PanelFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFeatures.Location = New System.Drawing.Point(0, 16)
        Me.PanelFeatures.Name = "PanelFeatures"
        Me.PanelFeatures.Size = New System.Drawing.Size(760, 276)
        Me.PanelFeatures.TabIndex = 9
        '
        'lblPLeft
        '
        Me.lblPLeft.BackColor = System.Drawing.Color.Gray
        Me.lblPLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblPLeft.Name = "lblPLeft"
        Me.lblPLeft.Size = New System.Drawing.Size(1, 276)
        Me.lblPLeft.TabIndex = 0
        Me.lblPLeft.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.lblTop)
        Me.Panel1.Controls.Add(Me.lblRight)
        Me.Panel1.Controls.Add(Me.lblLeft)
        Me.Panel1.Controls.Add(Me.lblExecute)
        Me.Panel1.Controls.Add(Me.lblRead)
        Me.Panel1.Controls.Add(Me.lblWrite)
        Me.Panel1.Controls.Add(Me.lblCreate)
        Me.Panel1.Controls.Add(Me.lblDelete)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(760, 16)
        Me.Panel1.TabIndex = 10
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Gray
        Me.lblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTop.Location = New System.Drawing.Point(1, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(758, 1)
        Me.lblTop.TabIndex = 8
        '
        'lblRight
        '
        Me.lblRight.BackColor = System.Drawing.Color.Gray
        Me.lblRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRight.Location = New System.Drawing.Point(759, 0)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(1, 16)
        Me.lblRight.TabIndex = 7
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Gray
        Me.lblLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(1, 16)
        Me.lblLeft.TabIndex = 6
        '
        'ctrlAccessFeatures
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelFeatures)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctrlAccessFeatures"
        Me.Size = New System.Drawing.Size(760, 292)
        Me.PanelFeatures.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRead As System.Windows.Forms.Label
    Friend WithEvents lblWrite As System.Windows.Forms.Label
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents lblCreate As System.Windows.Forms.Label
    Friend WithEvents lblExecute As System.Windows.Forms.Label
    Friend WithEvents PanelFeatures As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblPLeft As System.Windows.Forms.Label

End Class
