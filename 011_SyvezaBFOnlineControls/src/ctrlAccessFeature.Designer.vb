<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlAccessFeature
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
        Me.lblFeature = New System.Windows.Forms.Label()
        Me.chkRead = New System.Windows.Forms.CheckBox()
        Me.chkWrite = New System.Windows.Forms.CheckBox()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.chkCreate = New System.Windows.Forms.CheckBox()
        Me.chkExecute = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.lblVert = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblFeature
        '
        Me.lblFeature.AutoSize = True
        Me.lblFeature.Location = New System.Drawing.Point(4, 4)
        Me.lblFeature.Name = "lblFeature"
        Me.lblFeature.Size = New System.Drawing.Size(77, 13)
        Me.lblFeature.TabIndex = 0
        Me.lblFeature.Text = "_FeatureName"
        '
        'chkRead
        '
        Me.chkRead.AutoSize = True
        Me.chkRead.Location = New System.Drawing.Point(237, 3)
        Me.chkRead.Name = "chkRead"
        Me.chkRead.Size = New System.Drawing.Size(15, 14)
        Me.chkRead.TabIndex = 1
        Me.chkRead.UseVisualStyleBackColor = True
        '
        'chkWrite
        '
        Me.chkWrite.AutoSize = True
        Me.chkWrite.Location = New System.Drawing.Point(343, 3)
        Me.chkWrite.Name = "chkWrite"
        Me.chkWrite.Size = New System.Drawing.Size(15, 14)
        Me.chkWrite.TabIndex = 2
        Me.chkWrite.UseVisualStyleBackColor = True
        '
        'chkDelete
        '
        Me.chkDelete.AutoSize = True
        Me.chkDelete.Location = New System.Drawing.Point(449, 3)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(15, 14)
        Me.chkDelete.TabIndex = 4
        Me.chkDelete.UseVisualStyleBackColor = True
        '
        'chkCreate
        '
        Me.chkCreate.AutoSize = True
        Me.chkCreate.Location = New System.Drawing.Point(555, 3)
        Me.chkCreate.Name = "chkCreate"
        Me.chkCreate.Size = New System.Drawing.Size(15, 14)
        Me.chkCreate.TabIndex = 5
        Me.chkCreate.UseVisualStyleBackColor = True
        '
        'chkExecute
        '
        Me.chkExecute.AutoSize = True
        Me.chkExecute.Location = New System.Drawing.Point(661, 3)
        Me.chkExecute.Name = "chkExecute"
        Me.chkExecute.Size = New System.Drawing.Size(15, 14)
        Me.chkExecute.TabIndex = 6
        Me.chkExecute.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(706, 1)
        Me.Label1.TabIndex = 7
        '
        'lblBottom
        '
        Me.lblBottom.BackColor = System.Drawing.Color.Silver
        Me.lblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottom.Location = New System.Drawing.Point(0, 21)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(706, 1)
        Me.lblBottom.TabIndex = 8
        Me.lblBottom.Visible = False
        '
        'lblVert
        '
        Me.lblVert.BackColor = System.Drawing.Color.Silver
        Me.lblVert.Location = New System.Drawing.Point(215, 0)
        Me.lblVert.Name = "lblVert"
        Me.lblVert.Size = New System.Drawing.Size(1, 22)
        Me.lblVert.TabIndex = 9
        '
        'lblEnd
        '
        Me.lblEnd.BackColor = System.Drawing.Color.Silver
        Me.lblEnd.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblEnd.Location = New System.Drawing.Point(705, 1)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(1, 20)
        Me.lblEnd.TabIndex = 10
        '
        'lblStart
        '
        Me.lblStart.BackColor = System.Drawing.Color.Silver
        Me.lblStart.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStart.Location = New System.Drawing.Point(0, 1)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(1, 20)
        Me.lblStart.TabIndex = 11
        '
        'ctrlAccessFeature
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblVert)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkExecute)
        Me.Controls.Add(Me.chkCreate)
        Me.Controls.Add(Me.chkDelete)
        Me.Controls.Add(Me.chkWrite)
        Me.Controls.Add(Me.chkRead)
        Me.Controls.Add(Me.lblFeature)
        Me.Name = "ctrlAccessFeature"
        Me.Size = New System.Drawing.Size(706, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFeature As System.Windows.Forms.Label
    Friend WithEvents chkRead As System.Windows.Forms.CheckBox
    Friend WithEvents chkWrite As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreate As System.Windows.Forms.CheckBox
    Friend WithEvents chkExecute As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents lblVert As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
End Class
