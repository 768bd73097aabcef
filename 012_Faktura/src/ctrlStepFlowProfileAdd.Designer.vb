<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlStepFlowProfileAdd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlStepFlowProfileAdd))
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.chkIsActive = New System.Windows.Forms.CheckBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblActive = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.MyTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.cboFlowGroup = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.numMinApprovers = New System.Windows.Forms.NumericUpDown()
        Me.lblMinApprovers = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtSearchUsers = New DevExpress.XtraEditors.TextEdit()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.lwSelUsers = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lwAllUsers = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.CreditorPanel = New System.Windows.Forms.Panel()
        Me.txtSearchCreditors = New DevExpress.XtraEditors.TextEdit()
        Me.lstCreditors = New System.Windows.Forms.ListBox()
        Me.SelectableCreditors = New System.Windows.Forms.BindingSource(Me.components)
        Me.lstSelectedCreditors = New System.Windows.Forms.ListBox()
        Me.SelectedCreditors = New System.Windows.Forms.BindingSource(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblApprovalText = New System.Windows.Forms.Label()
        Me.cboApprovalCount = New System.Windows.Forms.ComboBox()
        Me.lblFinalApproveCount = New System.Windows.Forms.Label()
        Me.lblRejectionText = New System.Windows.Forms.Label()
        Me.cboRejectionCount = New System.Windows.Forms.ComboBox()
        Me.lblRejectCount = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.numMinApprovers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.txtSearchUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.CreditorPanel.SuspendLayout()
        CType(Me.txtSearchCreditors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectableCreditors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectedCreditors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtName, 3)
        Me.txtName.Location = New System.Drawing.Point(75, 3)
        Me.txtName.MaxLength = 250
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(562, 20)
        Me.txtName.TabIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtDescription, 3)
        Me.txtDescription.Location = New System.Drawing.Point(75, 56)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(562, 94)
        Me.txtDescription.TabIndex = 1
        '
        'chkIsActive
        '
        Me.chkIsActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Location = New System.Drawing.Point(75, 183)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(15, 14)
        Me.chkIsActive.TabIndex = 2
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "_Name"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(3, 58)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(66, 13)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "_Description"
        '
        'lblActive
        '
        Me.lblActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblActive.AutoSize = True
        Me.lblActive.Location = New System.Drawing.Point(3, 183)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(43, 13)
        Me.lblActive.TabIndex = 5
        Me.lblActive.Text = "_Active"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(582, 458)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "_CANCEL"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(501, 458)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "_OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'MyTab
        '
        Me.MyTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.MyTab, 2)
        Me.MyTab.Controls.Add(Me.TabPage1)
        Me.MyTab.Controls.Add(Me.TabPage2)
        Me.MyTab.Controls.Add(Me.TabPage3)
        Me.MyTab.Controls.Add(Me.TabPage4)
        Me.MyTab.Location = New System.Drawing.Point(3, 3)
        Me.MyTab.Name = "MyTab"
        Me.MyTab.SelectedIndex = 0
        Me.MyTab.Size = New System.Drawing.Size(654, 449)
        Me.MyTab.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(646, 423)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "_General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblGroup, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDescription, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkIsActive, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cboType, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cboFlowGroup, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblActive, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblType, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDescription, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.numMinApprovers, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblMinApprovers, 2, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(640, 417)
        Me.TableLayoutPanel2.TabIndex = 14
        '
        'lblGroup
        '
        Me.lblGroup.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(3, 33)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(42, 13)
        Me.lblGroup.TabIndex = 9
        Me.lblGroup.Text = "_Group"
        '
        'cboType
        '
        Me.cboType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(75, 156)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(190, 21)
        Me.cboType.TabIndex = 7
        '
        'cboFlowGroup
        '
        Me.cboFlowGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.cboFlowGroup, 3)
        Me.cboFlowGroup.FormattingEnabled = True
        Me.cboFlowGroup.Location = New System.Drawing.Point(75, 29)
        Me.cboFlowGroup.Name = "cboFlowGroup"
        Me.cboFlowGroup.Size = New System.Drawing.Size(562, 21)
        Me.cboFlowGroup.TabIndex = 10
        '
        'lblType
        '
        Me.lblType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(3, 160)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(37, 13)
        Me.lblType.TabIndex = 6
        Me.lblType.Text = "_Type"
        '
        'numMinApprovers
        '
        Me.numMinApprovers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.numMinApprovers.Location = New System.Drawing.Point(539, 156)
        Me.numMinApprovers.Name = "numMinApprovers"
        Me.numMinApprovers.Size = New System.Drawing.Size(98, 20)
        Me.numMinApprovers.TabIndex = 13
        '
        'lblMinApprovers
        '
        Me.lblMinApprovers.AutoSize = True
        Me.lblMinApprovers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMinApprovers.Location = New System.Drawing.Point(390, 153)
        Me.lblMinApprovers.Name = "lblMinApprovers"
        Me.lblMinApprovers.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblMinApprovers.Size = New System.Drawing.Size(143, 27)
        Me.lblMinApprovers.TabIndex = 12
        Me.lblMinApprovers.Text = "_Minimum antal  godkendere"
        Me.lblMinApprovers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtSearchUsers)
        Me.TabPage2.Controls.Add(Me.ToolStrip1)
        Me.TabPage2.Controls.Add(Me.btnDown)
        Me.TabPage2.Controls.Add(Me.btnUp)
        Me.TabPage2.Controls.Add(Me.lwSelUsers)
        Me.TabPage2.Controls.Add(Me.btnRemove)
        Me.TabPage2.Controls.Add(Me.btnAdd)
        Me.TabPage2.Controls.Add(Me.lwAllUsers)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(646, 423)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "_Users"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtSearchUsers
        '
        Me.txtSearchUsers.Location = New System.Drawing.Point(3, 31)
        Me.txtSearchUsers.Name = "txtSearchUsers"
        Me.txtSearchUsers.Size = New System.Drawing.Size(290, 20)
        Me.txtSearchUsers.TabIndex = 9
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(640, 25)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.RepeatHS
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Image = My.Resources.Resources.GoToNextMessage
        Me.btnDown.Location = New System.Drawing.Point(618, 394)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(21, 23)
        Me.btnDown.TabIndex = 6
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Image = My.Resources.Resources.GoToPreviousMessage
        Me.btnUp.Location = New System.Drawing.Point(591, 394)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(21, 23)
        Me.btnUp.TabIndex = 5
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'lwSelUsers
        '
        Me.lwSelUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lwSelUsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lwSelUsers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lwSelUsers.HideSelection = False
        Me.lwSelUsers.LargeImageList = Me.ImageList1
        Me.lwSelUsers.Location = New System.Drawing.Point(353, 57)
        Me.lwSelUsers.MultiSelect = False
        Me.lwSelUsers.Name = "lwSelUsers"
        Me.lwSelUsers.Size = New System.Drawing.Size(290, 333)
        Me.lwSelUsers.SmallImageList = Me.ImageList1
        Me.lwSelUsers.TabIndex = 4
        Me.lwSelUsers.UseCompatibleStateImageBehavior = False
        Me.lwSelUsers.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "user.ico")
        Me.ImageList1.Images.SetKeyName(1, "red.png")
        Me.ImageList1.Images.SetKeyName(2, "NavForward.png")
        Me.ImageList1.Images.SetKeyName(3, "user_DISABLED.ico")
        '
        'btnRemove
        '
        Me.btnRemove.Image = My.Resources.Resources.NavBack
        Me.btnRemove.Location = New System.Drawing.Point(303, 161)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(40, 25)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.NavForward
        Me.btnAdd.Location = New System.Drawing.Point(303, 132)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 25)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lwAllUsers
        '
        Me.lwAllUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lwAllUsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lwAllUsers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lwAllUsers.HideSelection = False
        Me.lwAllUsers.LargeImageList = Me.ImageList1
        Me.lwAllUsers.Location = New System.Drawing.Point(3, 57)
        Me.lwAllUsers.Name = "lwAllUsers"
        Me.lwAllUsers.Size = New System.Drawing.Size(290, 332)
        Me.lwAllUsers.SmallImageList = Me.ImageList1
        Me.lwAllUsers.TabIndex = 0
        Me.lwAllUsers.UseCompatibleStateImageBehavior = False
        Me.lwAllUsers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 180
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CreditorPanel)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(646, 423)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "_Creditors"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CreditorPanel
        '
        Me.CreditorPanel.Controls.Add(Me.txtSearchCreditors)
        Me.CreditorPanel.Controls.Add(Me.lstCreditors)
        Me.CreditorPanel.Controls.Add(Me.lstSelectedCreditors)
        Me.CreditorPanel.Controls.Add(Me.Button1)
        Me.CreditorPanel.Controls.Add(Me.Button2)
        Me.CreditorPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CreditorPanel.Location = New System.Drawing.Point(0, 0)
        Me.CreditorPanel.Name = "CreditorPanel"
        Me.CreditorPanel.Size = New System.Drawing.Size(646, 423)
        Me.CreditorPanel.TabIndex = 7
        '
        'txtSearchCreditors
        '
        Me.txtSearchCreditors.Location = New System.Drawing.Point(4, 7)
        Me.txtSearchCreditors.Name = "txtSearchCreditors"
        Me.txtSearchCreditors.Size = New System.Drawing.Size(293, 20)
        Me.txtSearchCreditors.TabIndex = 8
        '
        'lstCreditors
        '
        Me.lstCreditors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCreditors.DataSource = Me.SelectableCreditors
        Me.lstCreditors.FormattingEnabled = True
        Me.lstCreditors.Location = New System.Drawing.Point(3, 35)
        Me.lstCreditors.Name = "lstCreditors"
        Me.lstCreditors.Size = New System.Drawing.Size(294, 368)
        Me.lstCreditors.TabIndex = 7
        '
        'lstSelectedCreditors
        '
        Me.lstSelectedCreditors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSelectedCreditors.DataSource = Me.SelectedCreditors
        Me.lstSelectedCreditors.FormattingEnabled = True
        Me.lstSelectedCreditors.Location = New System.Drawing.Point(349, 35)
        Me.lstSelectedCreditors.Name = "lstSelectedCreditors"
        Me.lstSelectedCreditors.Size = New System.Drawing.Size(294, 368)
        Me.lstSelectedCreditors.Sorted = True
        Me.lstSelectedCreditors.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.NavForward
        Me.Button1.Location = New System.Drawing.Point(303, 97)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 25)
        Me.Button1.TabIndex = 3
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.NavBack
        Me.Button2.Location = New System.Drawing.Point(303, 126)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 25)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lblApprovalText)
        Me.TabPage4.Controls.Add(Me.cboApprovalCount)
        Me.TabPage4.Controls.Add(Me.lblFinalApproveCount)
        Me.TabPage4.Controls.Add(Me.lblRejectionText)
        Me.TabPage4.Controls.Add(Me.cboRejectionCount)
        Me.TabPage4.Controls.Add(Me.lblRejectCount)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(646, 423)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "_Rules"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lblApprovalText
        '
        Me.lblApprovalText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblApprovalText.AutoSize = True
        Me.lblApprovalText.Location = New System.Drawing.Point(198, 22)
        Me.lblApprovalText.Name = "lblApprovalText"
        Me.lblApprovalText.Size = New System.Drawing.Size(85, 13)
        Me.lblApprovalText.TabIndex = 16
        Me.lblApprovalText.Text = "_Godkendelse(r)"
        '
        'cboApprovalCount
        '
        Me.cboApprovalCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboApprovalCount.FormattingEnabled = True
        Me.cboApprovalCount.Location = New System.Drawing.Point(130, 19)
        Me.cboApprovalCount.Name = "cboApprovalCount"
        Me.cboApprovalCount.Size = New System.Drawing.Size(62, 21)
        Me.cboApprovalCount.TabIndex = 15
        '
        'lblFinalApproveCount
        '
        Me.lblFinalApproveCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFinalApproveCount.AutoSize = True
        Me.lblFinalApproveCount.Location = New System.Drawing.Point(15, 22)
        Me.lblFinalApproveCount.Name = "lblFinalApproveCount"
        Me.lblFinalApproveCount.Size = New System.Drawing.Size(97, 13)
        Me.lblFinalApproveCount.TabIndex = 14
        Me.lblFinalApproveCount.Text = "_FinalApproveAfter"
        '
        'lblRejectionText
        '
        Me.lblRejectionText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRejectionText.AutoSize = True
        Me.lblRejectionText.Location = New System.Drawing.Point(198, 54)
        Me.lblRejectionText.Name = "lblRejectionText"
        Me.lblRejectionText.Size = New System.Drawing.Size(71, 13)
        Me.lblRejectionText.TabIndex = 13
        Me.lblRejectionText.Text = "_Afvisning(er)"
        '
        'cboRejectionCount
        '
        Me.cboRejectionCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRejectionCount.FormattingEnabled = True
        Me.cboRejectionCount.Location = New System.Drawing.Point(130, 51)
        Me.cboRejectionCount.Name = "cboRejectionCount"
        Me.cboRejectionCount.Size = New System.Drawing.Size(62, 21)
        Me.cboRejectionCount.TabIndex = 11
        '
        'lblRejectCount
        '
        Me.lblRejectCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRejectCount.AutoSize = True
        Me.lblRejectCount.Location = New System.Drawing.Point(15, 54)
        Me.lblRejectCount.Name = "lblRejectCount"
        Me.lblRejectCount.Size = New System.Drawing.Size(66, 13)
        Me.lblRejectCount.TabIndex = 9
        Me.lblRejectCount.Text = "_RejectAfter"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MyTab, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(660, 484)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'ctrlStepFlowProfileAdd
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlStepFlowProfileAdd"
        Me.Size = New System.Drawing.Size(660, 484)
        Me.MyTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.numMinApprovers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.txtSearchUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.CreditorPanel.ResumeLayout(False)
        CType(Me.txtSearchCreditors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectableCreditors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectedCreditors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtName As TextBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents chkIsActive As CheckBox
    Friend WithEvents lblName As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents lblActive As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents MyTab As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents lwAllUsers As ListView
    Friend WithEvents btnUp As Button
    Friend WithEvents lwSelUsers As ListView
    Friend WithEvents btnDown As Button
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents cboType As ComboBox
    Friend WithEvents lblType As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents lstSelectedCreditors As ListBox
    Friend WithEvents CreditorPanel As Panel
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents cboFlowGroup As ComboBox
    Friend WithEvents lblGroup As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents lblRejectCount As Label
    Friend WithEvents lblRejectionText As Label
    Friend WithEvents cboRejectionCount As ComboBox
    Friend WithEvents lblApprovalText As Label
    Friend WithEvents cboApprovalCount As ComboBox
    Friend WithEvents lblFinalApproveCount As Label
    Friend WithEvents numMinApprovers As NumericUpDown
    Friend WithEvents lblMinApprovers As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents SelectableCreditors As BindingSource
    Friend WithEvents SelectedCreditors As BindingSource
    Friend WithEvents lstCreditors As ListBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents txtSearchCreditors As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSearchUsers As DevExpress.XtraEditors.TextEdit
End Class
