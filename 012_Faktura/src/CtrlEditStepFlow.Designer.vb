<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlEditStepFlow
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlEditStepFlow))
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.btnAdd = New System.Windows.Forms.ToolStripButton()
		Me.btnEdit = New System.Windows.Forms.ToolStripButton()
		Me.btnDelete = New System.Windows.Forms.ToolStripButton()
		Me.btnShowAll = New System.Windows.Forms.ToolStripButton()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.lw = New System.Windows.Forms.ListView()
		Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colMembers = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colGroup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.StepFlowTabs = New System.Windows.Forms.TabControl()
		Me.TabFlows = New System.Windows.Forms.TabPage()
		Me.TabMasterApprovers = New System.Windows.Forms.TabPage()
		Me.btnSaveMasterFlows = New System.Windows.Forms.Button()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.cboMasterFlow = New System.Windows.Forms.ComboBox()
		Me.CboCurrency = New System.Windows.Forms.ComboBox()
		Me.txtMasterApprAmount = New System.Windows.Forms.TextBox()
		Me.lblMasterText = New System.Windows.Forms.Label()
		Me.TabLog = New System.Windows.Forms.TabPage()
		Me.CtrlAdminLog1 = New SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog()
		Me.txtSearchBox = New System.Windows.Forms.ToolStripTextBox()
		Me.ToolStrip1.SuspendLayout()
		Me.StepFlowTabs.SuspendLayout()
		Me.TabFlows.SuspendLayout()
		Me.TabMasterApprovers.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.TabLog.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnShowAll, Me.txtSearchBox})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
		Me.ToolStrip1.Size = New System.Drawing.Size(1210, 25)
		Me.ToolStrip1.TabIndex = 1
		Me.ToolStrip1.Text = "ToolStrip1"
		'
		'btnAdd
		'
		Me.btnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnAdd.Image = My.Resources.Resources.AddTableHS
		Me.btnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(23, 22)
		Me.btnAdd.Text = "ToolStripButton1"
		'
		'btnEdit
		'
		Me.btnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnEdit.Image = My.Resources.Resources.EditTableHS
		Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnEdit.Name = "btnEdit"
		Me.btnEdit.Size = New System.Drawing.Size(23, 22)
		Me.btnEdit.Text = "ToolStripButton1"
		'
		'btnDelete
		'
		Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnDelete.Image = My.Resources.Resources.DeleteHS
		Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(23, 22)
		Me.btnDelete.Text = "ToolStripButton1"
		'
		'btnShowAll
		'
		Me.btnShowAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.btnShowAll.Image = CType(resources.GetObject("btnShowAll.Image"), System.Drawing.Image)
		Me.btnShowAll.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnShowAll.Name = "btnShowAll"
		Me.btnShowAll.Size = New System.Drawing.Size(59, 22)
		Me.btnShowAll.Text = "_ShowAll"
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 520)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
		Me.StatusStrip1.Size = New System.Drawing.Size(1210, 22)
		Me.StatusStrip1.TabIndex = 2
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'lw
		'
		Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colMembers, Me.ColType, Me.colGroup})
		Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lw.FullRowSelect = True
		Me.lw.HideSelection = False
		Me.lw.Location = New System.Drawing.Point(4, 5)
		Me.lw.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.lw.MultiSelect = False
		Me.lw.Name = "lw"
		Me.lw.Size = New System.Drawing.Size(1194, 459)
		Me.lw.SmallImageList = Me.ImageList1
		Me.lw.TabIndex = 3
		Me.lw.UseCompatibleStateImageBehavior = False
		Me.lw.View = System.Windows.Forms.View.Details
		'
		'colName
		'
		Me.colName.Text = "__Name"
		Me.colName.Width = 400
		'
		'colMembers
		'
		Me.colMembers.Text = "__Members"
		Me.colMembers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colMembers.Width = 150
		'
		'ColType
		'
		Me.ColType.Text = "_FlowType"
		Me.ColType.Width = 100
		'
		'colGroup
		'
		Me.colGroup.Text = "_Group"
		Me.colGroup.Width = 125
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "NavForward.png")
		Me.ImageList1.Images.SetKeyName(1, "BreakpointHS.png")
		'
		'StepFlowTabs
		'
		Me.StepFlowTabs.Controls.Add(Me.TabFlows)
		Me.StepFlowTabs.Controls.Add(Me.TabMasterApprovers)
		Me.StepFlowTabs.Controls.Add(Me.TabLog)
		Me.StepFlowTabs.Dock = System.Windows.Forms.DockStyle.Fill
		Me.StepFlowTabs.Location = New System.Drawing.Point(0, 25)
		Me.StepFlowTabs.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.StepFlowTabs.Name = "StepFlowTabs"
		Me.StepFlowTabs.SelectedIndex = 0
		Me.StepFlowTabs.Size = New System.Drawing.Size(1210, 495)
		Me.StepFlowTabs.TabIndex = 4
		'
		'TabFlows
		'
		Me.TabFlows.Controls.Add(Me.lw)
		Me.TabFlows.Location = New System.Drawing.Point(4, 22)
		Me.TabFlows.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabFlows.Name = "TabFlows"
		Me.TabFlows.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabFlows.Size = New System.Drawing.Size(1202, 469)
		Me.TabFlows.TabIndex = 0
		Me.TabFlows.Text = "_Flows"
		Me.TabFlows.UseVisualStyleBackColor = True
		'
		'TabMasterApprovers
		'
		Me.TabMasterApprovers.Controls.Add(Me.btnSaveMasterFlows)
		Me.TabMasterApprovers.Controls.Add(Me.GroupBox1)
		Me.TabMasterApprovers.Location = New System.Drawing.Point(4, 22)
		Me.TabMasterApprovers.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabMasterApprovers.Name = "TabMasterApprovers"
		Me.TabMasterApprovers.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabMasterApprovers.Size = New System.Drawing.Size(1202, 469)
		Me.TabMasterApprovers.TabIndex = 1
		Me.TabMasterApprovers.Text = "_Masterapprovers"
		Me.TabMasterApprovers.UseVisualStyleBackColor = True
		'
		'btnSaveMasterFlows
		'
		Me.btnSaveMasterFlows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSaveMasterFlows.AutoSize = True
		Me.btnSaveMasterFlows.Location = New System.Drawing.Point(1086, 441)
		Me.btnSaveMasterFlows.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.btnSaveMasterFlows.Name = "btnSaveMasterFlows"
		Me.btnSaveMasterFlows.Size = New System.Drawing.Size(112, 23)
		Me.btnSaveMasterFlows.TabIndex = 5
		Me.btnSaveMasterFlows.Text = "btnSave"
		Me.btnSaveMasterFlows.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.AutoSize = True
		Me.GroupBox1.Controls.Add(Me.cboMasterFlow)
		Me.GroupBox1.Controls.Add(Me.CboCurrency)
		Me.GroupBox1.Controls.Add(Me.txtMasterApprAmount)
		Me.GroupBox1.Controls.Add(Me.lblMasterText)
		Me.GroupBox1.Location = New System.Drawing.Point(4, 5)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.GroupBox1.Size = New System.Drawing.Size(1194, 111)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		'
		'cboMasterFlow
		'
		Me.cboMasterFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboMasterFlow.FormattingEnabled = True
		Me.cboMasterFlow.Location = New System.Drawing.Point(14, 67)
		Me.cboMasterFlow.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cboMasterFlow.Name = "cboMasterFlow"
		Me.cboMasterFlow.Size = New System.Drawing.Size(364, 21)
		Me.cboMasterFlow.TabIndex = 4
		'
		'CboCurrency
		'
		Me.CboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboCurrency.FormattingEnabled = True
		Me.CboCurrency.Location = New System.Drawing.Point(14, 36)
		Me.CboCurrency.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.CboCurrency.Name = "CboCurrency"
		Me.CboCurrency.Size = New System.Drawing.Size(157, 21)
		Me.CboCurrency.TabIndex = 3
		'
		'txtMasterApprAmount
		'
		Me.txtMasterApprAmount.Location = New System.Drawing.Point(179, 36)
		Me.txtMasterApprAmount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtMasterApprAmount.Name = "txtMasterApprAmount"
		Me.txtMasterApprAmount.Size = New System.Drawing.Size(196, 20)
		Me.txtMasterApprAmount.TabIndex = 1
		Me.txtMasterApprAmount.Text = "0"
		Me.txtMasterApprAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblMasterText
		'
		Me.lblMasterText.AutoSize = True
		Me.lblMasterText.Location = New System.Drawing.Point(11, 18)
		Me.lblMasterText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblMasterText.Name = "lblMasterText"
		Me.lblMasterText.Size = New System.Drawing.Size(213, 13)
		Me.lblMasterText.TabIndex = 0
		Me.lblMasterText.Text = "Append flow when invoice amount exceeds"
		'
		'TabLog
		'
		Me.TabLog.Controls.Add(Me.CtrlAdminLog1)
		Me.TabLog.Location = New System.Drawing.Point(4, 22)
		Me.TabLog.Name = "TabLog"
		Me.TabLog.Padding = New System.Windows.Forms.Padding(3)
		Me.TabLog.Size = New System.Drawing.Size(1202, 469)
		Me.TabLog.TabIndex = 2
		Me.TabLog.Text = "_Log"
		Me.TabLog.UseVisualStyleBackColor = True
		'
		'CtrlAdminLog1
		'
		Me.CtrlAdminLog1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CtrlAdminLog1.Location = New System.Drawing.Point(3, 3)
		Me.CtrlAdminLog1.Name = "CtrlAdminLog1"
		Me.CtrlAdminLog1.Size = New System.Drawing.Size(1196, 463)
		Me.CtrlAdminLog1.TabIndex = 0
		'
		'txtSearchBox
		'
		Me.txtSearchBox.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.txtSearchBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.txtSearchBox.Name = "txtSearchBox"
		Me.txtSearchBox.Padding = New System.Windows.Forms.Padding(3)
		Me.txtSearchBox.Size = New System.Drawing.Size(132, 25)
		'
		'CtrlEditStepFlow
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.Controls.Add(Me.StepFlowTabs)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Name = "CtrlEditStepFlow"
		Me.Size = New System.Drawing.Size(1210, 542)
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.StepFlowTabs.ResumeLayout(False)
		Me.TabFlows.ResumeLayout(False)
		Me.TabMasterApprovers.ResumeLayout(False)
		Me.TabMasterApprovers.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.TabLog.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents lw As System.Windows.Forms.ListView
	Friend WithEvents colName As System.Windows.Forms.ColumnHeader
	Friend WithEvents colMembers As System.Windows.Forms.ColumnHeader
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents btnAdd As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
	Friend WithEvents ColType As System.Windows.Forms.ColumnHeader
	Friend WithEvents StepFlowTabs As System.Windows.Forms.TabControl
	Friend WithEvents TabFlows As System.Windows.Forms.TabPage
	Friend WithEvents TabMasterApprovers As System.Windows.Forms.TabPage
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents txtMasterApprAmount As System.Windows.Forms.TextBox
	Friend WithEvents lblMasterText As System.Windows.Forms.Label
	Friend WithEvents CboCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents colGroup As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboMasterFlow As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveMasterFlows As System.Windows.Forms.Button
    Friend WithEvents TabLog As System.Windows.Forms.TabPage
    Friend WithEvents CtrlAdminLog1 As SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog
    Friend WithEvents btnShowAll As ToolStripButton
    Friend WithEvents txtSearchBox As ToolStripTextBox
End Class
