<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlListFieldSetup
    Inherits System.Windows.Forms.UserControl

    'UserControl-en overskriver Dispose for å rydde opp i komponentlisten.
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

    'Kreves av Windows Form-designeren
    Private components As System.ComponentModel.IContainer

    'Merk: Følgende prosedyre kreves av Windows Form-designeren
    'Den kan endres med Windows Form-designeren.  
    'Ikke endre den med kodeeditoren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblVert = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkVisible = New System.Windows.Forms.CheckBox()
        Me.lblFieldName = New System.Windows.Forms.Label()
        Me.lblFieldCaption = New System.Windows.Forms.Label()
        Me.btnMoveDown = New System.Windows.Forms.PictureBox()
        Me.btnMoveUp = New System.Windows.Forms.PictureBox()
        CType(Me.btnMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStart
        '
        Me.lblStart.BackColor = System.Drawing.Color.Silver
        Me.lblStart.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStart.Location = New System.Drawing.Point(0, 1)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(1, 18)
        Me.lblStart.TabIndex = 22
        '
        'lblEnd
        '
        Me.lblEnd.BackColor = System.Drawing.Color.Silver
        Me.lblEnd.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblEnd.Location = New System.Drawing.Point(505, 1)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(1, 18)
        Me.lblEnd.TabIndex = 21
        '
        'lblVert
        '
        Me.lblVert.BackColor = System.Drawing.Color.Silver
        Me.lblVert.Location = New System.Drawing.Point(160, -1)
        Me.lblVert.Name = "lblVert"
        Me.lblVert.Size = New System.Drawing.Size(1, 22)
        Me.lblVert.TabIndex = 20
        '
        'lblBottom
        '
        Me.lblBottom.BackColor = System.Drawing.Color.Silver
        Me.lblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottom.Location = New System.Drawing.Point(0, 19)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(506, 1)
        Me.lblBottom.TabIndex = 19
        Me.lblBottom.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(506, 1)
        Me.Label1.TabIndex = 18
        '
        'chkVisible
        '
        Me.chkVisible.AutoSize = True
        Me.chkVisible.Location = New System.Drawing.Point(402, 3)
        Me.chkVisible.Name = "chkVisible"
        Me.chkVisible.Size = New System.Drawing.Size(15, 14)
        Me.chkVisible.TabIndex = 14
        Me.chkVisible.UseVisualStyleBackColor = True
        '
        'lblFieldName
        '
        Me.lblFieldName.AutoSize = True
        Me.lblFieldName.Location = New System.Drawing.Point(4, 3)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(63, 13)
        Me.lblFieldName.TabIndex = 12
        Me.lblFieldName.Text = "_FieldName"
        '
        'lblFieldCaption
        '
        Me.lblFieldCaption.AutoSize = True
        Me.lblFieldCaption.Location = New System.Drawing.Point(170, 3)
        Me.lblFieldCaption.Name = "lblFieldCaption"
        Me.lblFieldCaption.Size = New System.Drawing.Size(71, 13)
        Me.lblFieldCaption.TabIndex = 23
        Me.lblFieldCaption.Text = "_FieldCaption"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMoveDown.Image = My.Resources.Resources.GoToNextMessage1
        Me.btnMoveDown.Location = New System.Drawing.Point(462, 1)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(15, 19)
        Me.btnMoveDown.TabIndex = 24
        Me.btnMoveDown.TabStop = False
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMoveUp.Image = My.Resources.Resources.GoToPreviousMessage
        Me.btnMoveUp.Location = New System.Drawing.Point(478, 1)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(15, 19)
        Me.btnMoveUp.TabIndex = 25
        Me.btnMoveUp.TabStop = False
        '
        'ctrlListFieldSetup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.lblFieldCaption)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblVert)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkVisible)
        Me.Controls.Add(Me.lblFieldName)
        Me.Name = "ctrlListFieldSetup"
        Me.Size = New System.Drawing.Size(506, 20)
        CType(Me.btnMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblVert As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkVisible As System.Windows.Forms.CheckBox
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents lblFieldCaption As System.Windows.Forms.Label
    Friend WithEvents btnMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents btnMoveUp As System.Windows.Forms.PictureBox
End Class
