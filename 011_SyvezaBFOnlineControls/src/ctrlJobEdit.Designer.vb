<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlJobEdit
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabGeneral = New System.Windows.Forms.TabPage()
        Me.RunWeekends = New System.Windows.Forms.CheckBox()
        Me.lblSchedule = New System.Windows.Forms.Label()
        Me.RunInterval = New System.Windows.Forms.ComboBox()
        Me.RunEvery = New System.Windows.Forms.TextBox()
        Me.lblEvery = New System.Windows.Forms.Label()
        Me.RunDate = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.lblActive = New System.Windows.Forms.Label()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.TabTasks = New System.Windows.Forms.TabPage()
        Me.ctTaskList = New Syveza.BFOnline.Controls.ctrlTasklist()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        CType(Me.RunDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTasks.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.TabControl1, 2)
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabTasks)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(587, 263)
        Me.TabControl1.TabIndex = 0
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.TableLayoutPanel2)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(579, 237)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "_General"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'RunWeekends
        '
        Me.RunWeekends.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RunWeekends.AutoSize = True
        Me.RunWeekends.Location = New System.Drawing.Point(412, 31)
        Me.RunWeekends.Name = "RunWeekends"
        Me.RunWeekends.Size = New System.Drawing.Size(78, 17)
        Me.RunWeekends.TabIndex = 12
        Me.RunWeekends.Text = "Weekends"
        Me.RunWeekends.UseVisualStyleBackColor = True
        '
        'lblSchedule
        '
        Me.lblSchedule.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSchedule.AutoSize = True
        Me.lblSchedule.Location = New System.Drawing.Point(3, 33)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(52, 13)
        Me.lblSchedule.TabIndex = 11
        Me.lblSchedule.Text = "Schedule"
        '
        'RunInterval
        '
        Me.RunInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RunInterval.FormattingEnabled = True
        Me.RunInterval.Items.AddRange(New Object() {"Minutes", "Hours", "Days", "Months"})
        Me.RunInterval.Location = New System.Drawing.Point(307, 29)
        Me.RunInterval.Name = "RunInterval"
        Me.RunInterval.Size = New System.Drawing.Size(99, 21)
        Me.RunInterval.TabIndex = 10
        '
        'RunEvery
        '
        Me.RunEvery.Location = New System.Drawing.Point(250, 29)
        Me.RunEvery.Name = "RunEvery"
        Me.RunEvery.Size = New System.Drawing.Size(51, 20)
        Me.RunEvery.TabIndex = 9
        Me.RunEvery.Text = "1"
        '
        'lblEvery
        '
        Me.lblEvery.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEvery.AutoSize = True
        Me.lblEvery.Location = New System.Drawing.Point(210, 33)
        Me.lblEvery.Name = "lblEvery"
        Me.lblEvery.Size = New System.Drawing.Size(34, 13)
        Me.lblEvery.TabIndex = 8
        Me.lblEvery.Text = "Every"
        '
        'RunDate
        '
        Me.RunDate.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.RunDate.CustomFormat = Nothing
        Me.RunDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.RunDate.FormatString = ""
        Me.RunDate.HotkeyBuffer = ""
        Me.RunDate.Location = New System.Drawing.Point(75, 29)
        Me.RunDate.MaskInput = "{LOC}dd/mm/yyyy hh:mm:ss tt"
        Me.RunDate.MaximumSize = New System.Drawing.Size(2500, 50)
        Me.RunDate.Name = "RunDate"
        Me.RunDate.ShowCheckBox = False
        Me.RunDate.ShowTime = True
        Me.RunDate.ShowUpDown = False
        Me.RunDate.Size = New System.Drawing.Size(129, 21)
        Me.RunDate.TabIndex = 7
        Me.RunDate.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'lblActive
        '
        Me.lblActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblActive.AutoSize = True
        Me.lblActive.Location = New System.Drawing.Point(3, 214)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(43, 13)
        Me.lblActive.TabIndex = 5
        Me.lblActive.Text = "_Active"
        '
        'chkActive
        '
        Me.chkActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(75, 214)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(15, 14)
        Me.chkActive.TabIndex = 2
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtDesc, 5)
        Me.txtDesc.Location = New System.Drawing.Point(75, 56)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(495, 152)
        Me.txtDesc.TabIndex = 1
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(3, 53)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(66, 13)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "_Description"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtName, 5)
        Me.txtName.Location = New System.Drawing.Point(75, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(495, 20)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "_Name"
        '
        'TabTasks
        '
        Me.TabTasks.Controls.Add(Me.ctTaskList)
        Me.TabTasks.Location = New System.Drawing.Point(4, 22)
        Me.TabTasks.Name = "TabTasks"
        Me.TabTasks.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTasks.Size = New System.Drawing.Size(579, 237)
        Me.TabTasks.TabIndex = 1
        Me.TabTasks.Text = "_Tasks"
        Me.TabTasks.UseVisualStyleBackColor = True
        '
        'ctTaskList
        '
        Me.ctTaskList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctTaskList.Location = New System.Drawing.Point(3, 3)
        Me.ctTaskList.Name = "ctTaskList"
        Me.ctTaskList.Size = New System.Drawing.Size(573, 231)
        Me.ctTaskList.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(515, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "_CANCEL"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(434, 272)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(593, 298)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDesc, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RunWeekends, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblSchedule, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.RunInterval, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDesc, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RunEvery, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblActive, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEvery, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkActive, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.RunDate, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(573, 231)
        Me.TableLayoutPanel2.TabIndex = 13
        '
        'ctrlJobEdit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlJobEdit"
        Me.Size = New System.Drawing.Size(593, 298)
        Me.TabControl1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        CType(Me.RunDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabTasks.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabGeneral As TabPage
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblName As Label
    Friend WithEvents txtDesc As TextBox
    Friend WithEvents lblDesc As Label
    Friend WithEvents lblActive As Label
    Friend WithEvents chkActive As CheckBox
    Friend WithEvents TabTasks As TabPage
    Friend WithEvents ctTaskList As ctrlTasklist
    Friend WithEvents RunInterval As ComboBox
    Friend WithEvents RunEvery As TextBox
    Friend WithEvents lblEvery As Label
    Friend WithEvents RunDate As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents lblSchedule As Label
    Friend WithEvents RunWeekends As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
