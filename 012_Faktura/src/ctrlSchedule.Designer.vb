<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlSchedule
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
        Me.dtStart = New Global.SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.dtStartHour = New System.Windows.Forms.DomainUpDown()
        Me.dtStartMinute = New System.Windows.Forms.DomainUpDown()
        Me.cboStepType = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtStart
        '
        Me.dtStart.Location = New System.Drawing.Point(10, 24)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Size = New System.Drawing.Size(182, 20)
        Me.dtStart.TabIndex = 0
        '
        'dtStartHour
        '
        Me.dtStartHour.Items.Add("00")
        Me.dtStartHour.Items.Add("01")
        Me.dtStartHour.Items.Add("02")
        Me.dtStartHour.Items.Add("03")
        Me.dtStartHour.Items.Add("04")
        Me.dtStartHour.Items.Add("05")
        Me.dtStartHour.Items.Add("06")
        Me.dtStartHour.Items.Add("07")
        Me.dtStartHour.Items.Add("08")
        Me.dtStartHour.Items.Add("09")
        Me.dtStartHour.Items.Add("10")
        Me.dtStartHour.Items.Add("11")
        Me.dtStartHour.Items.Add("12")
        Me.dtStartHour.Items.Add("13")
        Me.dtStartHour.Items.Add("14")
        Me.dtStartHour.Items.Add("15")
        Me.dtStartHour.Items.Add("16")
        Me.dtStartHour.Items.Add("17")
        Me.dtStartHour.Items.Add("18")
        Me.dtStartHour.Items.Add("19")
        Me.dtStartHour.Items.Add("20")
        Me.dtStartHour.Items.Add("21")
        Me.dtStartHour.Items.Add("22")
        Me.dtStartHour.Items.Add("23")
        Me.dtStartHour.Location = New System.Drawing.Point(198, 24)
        Me.dtStartHour.Name = "dtStartHour"
        Me.dtStartHour.Size = New System.Drawing.Size(39, 20)
        Me.dtStartHour.TabIndex = 2
        Me.dtStartHour.Text = "00"
        '
        'dtStartMinute
        '
        Me.dtStartMinute.Items.Add("00")
        Me.dtStartMinute.Items.Add("10")
        Me.dtStartMinute.Items.Add("20")
        Me.dtStartMinute.Items.Add("30")
        Me.dtStartMinute.Items.Add("40")
        Me.dtStartMinute.Items.Add("50")
        Me.dtStartMinute.Location = New System.Drawing.Point(243, 24)
        Me.dtStartMinute.Name = "dtStartMinute"
        Me.dtStartMinute.Size = New System.Drawing.Size(39, 20)
        Me.dtStartMinute.TabIndex = 3
        Me.dtStartMinute.Text = "00"
        '
        'cboStepType
        '
        Me.cboStepType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStepType.FormattingEnabled = True
        Me.cboStepType.Items.AddRange(New Object() {"minutes", "hours", "days", "months"})
        Me.cboStepType.Location = New System.Drawing.Point(118, 23)
        Me.cboStepType.Name = "cboStepType"
        Me.cboStepType.Size = New System.Drawing.Size(164, 21)
        Me.cboStepType.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboStepType)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 60)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Schedule task"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Every"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(47, 24)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(65, 20)
        Me.txtInterval.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(224, 135)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(143, 135)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtStart)
        Me.GroupBox2.Controls.Add(Me.dtStartHour)
        Me.GroupBox2.Controls.Add(Me.dtStartMinute)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(288, 60)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Start date/time"
        '
        'chkEnabled
        '
        Me.chkEnabled.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Location = New System.Drawing.Point(10, 139)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabled.TabIndex = 11
        Me.chkEnabled.Text = "Enabled"
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'ctrlSchedule
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ctrlSchedule"
        Me.Size = New System.Drawing.Size(302, 161)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtStart As Global.SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents dtStartHour As System.Windows.Forms.DomainUpDown
    Friend WithEvents dtStartMinute As System.Windows.Forms.DomainUpDown
    Friend WithEvents cboStepType As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox

End Class
