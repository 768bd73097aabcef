<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlTaskEmailReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTaskEmailReport))
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblSQL = New System.Windows.Forms.Label()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.lblSubjectReport = New System.Windows.Forms.Label()
        Me.txtSubjectParameters = New System.Windows.Forms.TextBox()
        Me.txtBodyParameters = New System.Windows.Forms.TextBox()
        Me.lblBodyReport = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtMailField = New System.Windows.Forms.TextBox()
        Me.lblMailfield = New System.Windows.Forms.Label()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPreView = New System.Windows.Forms.ToolStripButton()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.bodyReport = New Syveza.BFOnline.Controls.ctrlCBOSelectReport()
        Me.SubjectReport = New Syveza.BFOnline.Controls.ctrlCBOSelectReport()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtName, 5)
        Me.txtName.Location = New System.Drawing.Point(88, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(605, 20)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "_Name"
        '
        'lblSQL
        '
        Me.lblSQL.AutoSize = True
        Me.lblSQL.Location = New System.Drawing.Point(3, 31)
        Me.lblSQL.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblSQL.Name = "lblSQL"
        Me.lblSQL.Size = New System.Drawing.Size(28, 13)
        Me.lblSQL.TabIndex = 3
        Me.lblSQL.Text = "SQL"
        '
        'txtSQL
        '
        Me.txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQL.Enabled = False
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtSQL, 5)
        Me.txtSQL.Location = New System.Drawing.Point(88, 29)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQL.Size = New System.Drawing.Size(605, 84)
        Me.txtSQL.TabIndex = 2
        Me.txtSQL.WordWrap = False
        '
        'lblSubjectReport
        '
        Me.lblSubjectReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSubjectReport.AutoSize = True
        Me.lblSubjectReport.Location = New System.Drawing.Point(3, 455)
        Me.lblSubjectReport.Name = "lblSubjectReport"
        Me.lblSubjectReport.Size = New System.Drawing.Size(79, 13)
        Me.lblSubjectReport.TabIndex = 5
        Me.lblSubjectReport.Text = "_Subject report"
        '
        'txtSubjectParameters
        '
        Me.txtSubjectParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtSubjectParameters, 3)
        Me.txtSubjectParameters.Location = New System.Drawing.Point(261, 452)
        Me.txtSubjectParameters.Name = "txtSubjectParameters"
        Me.txtSubjectParameters.Size = New System.Drawing.Size(432, 20)
        Me.txtSubjectParameters.TabIndex = 6
        '
        'txtBodyParameters
        '
        Me.txtBodyParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtBodyParameters, 3)
        Me.txtBodyParameters.Location = New System.Drawing.Point(261, 479)
        Me.txtBodyParameters.Name = "txtBodyParameters"
        Me.txtBodyParameters.Size = New System.Drawing.Size(432, 20)
        Me.txtBodyParameters.TabIndex = 9
        '
        'lblBodyReport
        '
        Me.lblBodyReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblBodyReport.AutoSize = True
        Me.lblBodyReport.Location = New System.Drawing.Point(3, 482)
        Me.lblBodyReport.Name = "lblBodyReport"
        Me.lblBodyReport.Size = New System.Drawing.Size(67, 13)
        Me.lblBodyReport.TabIndex = 8
        Me.lblBodyReport.Text = "_Body report"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(618, 505)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(537, 505)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtMailField
        '
        Me.txtMailField.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtMailField, 2)
        Me.txtMailField.Location = New System.Drawing.Point(88, 425)
        Me.txtMailField.Name = "txtMailField"
        Me.txtMailField.Size = New System.Drawing.Size(167, 20)
        Me.txtMailField.TabIndex = 14
        '
        'lblMailfield
        '
        Me.lblMailfield.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMailfield.AutoSize = True
        Me.lblMailfield.Location = New System.Drawing.Point(3, 428)
        Me.lblMailfield.Name = "lblMailfield"
        Me.lblMailfield.Size = New System.Drawing.Size(75, 13)
        Me.lblMailfield.TabIndex = 13
        Me.lblMailfield.Text = "_Email column"
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkActive.Location = New System.Drawing.Point(261, 425)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(270, 20)
        Me.chkActive.TabIndex = 16
        Me.chkActive.Text = "_Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dg, 5)
        Me.dg.Location = New System.Drawing.Point(88, 144)
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        Me.dg.Size = New System.Drawing.Size(605, 275)
        Me.dg.TabIndex = 17
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPreView})
        Me.ToolStrip1.Location = New System.Drawing.Point(85, 116)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(64, 25)
        Me.ToolStrip1.TabIndex = 18
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPreView
        '
        Me.btnPreView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPreView.Image = CType(resources.GetObject("btnPreView.Image"), System.Drawing.Image)
        Me.btnPreView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPreView.Name = "btnPreView"
        Me.btnPreView.Size = New System.Drawing.Size(52, 22)
        Me.btnPreView.Text = "Preview"
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.AutoSize = True
        Me.btnExecute.Location = New System.Drawing.Point(456, 505)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(75, 23)
        Me.btnExecute.TabIndex = 19
        Me.btnExecute.Text = "Execute"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 5, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 4, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExecute, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSQL, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkActive, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.dg, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBodyParameters, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMailField, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.bodyReport, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSubjectParameters, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMailfield, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.SubjectReport, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSQL, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBodyReport, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSubjectReport, 0, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(696, 531)
        Me.TableLayoutPanel1.TabIndex = 20
        '
        'bodyReport
        '
        Me.bodyReport.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.bodyReport, 2)
        Me.bodyReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bodyReport.Location = New System.Drawing.Point(88, 478)
        Me.bodyReport.Name = "bodyReport"
        Me.bodyReport.SelectedReport = Nothing
        Me.bodyReport.Size = New System.Drawing.Size(167, 21)
        Me.bodyReport.TabIndex = 7
        '
        'SubjectReport
        '
        Me.SubjectReport.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.SubjectReport, 2)
        Me.SubjectReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubjectReport.Location = New System.Drawing.Point(88, 451)
        Me.SubjectReport.Name = "SubjectReport"
        Me.SubjectReport.SelectedReport = Nothing
        Me.SubjectReport.Size = New System.Drawing.Size(167, 21)
        Me.SubjectReport.TabIndex = 4
        '
        'ctrlTaskEmailReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlTaskEmailReport"
        Me.Size = New System.Drawing.Size(696, 531)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSQL As System.Windows.Forms.Label
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents SubjectReport As ctrlCBOSelectReport
    Friend WithEvents lblSubjectReport As System.Windows.Forms.Label
    Friend WithEvents txtSubjectParameters As System.Windows.Forms.TextBox
    Friend WithEvents txtBodyParameters As System.Windows.Forms.TextBox
    Friend WithEvents lblBodyReport As System.Windows.Forms.Label
    Friend WithEvents bodyReport As ctrlCBOSelectReport
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtMailField As System.Windows.Forms.TextBox
    Friend WithEvents lblMailfield As System.Windows.Forms.Label
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnPreView As ToolStripButton
    Friend WithEvents btnExecute As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
