Partial Class ctrlDataList
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlDataList))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ctxList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnMarks = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMarkNone = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMarkRed = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMarkYollow = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMarkGreen = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnApprove = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnPayed = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnArchive = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnDecline = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveColumnWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnSortcolumns = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBtnProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnExcel = New System.Windows.Forms.ToolStripSplitButton
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton_Save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_Mail = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_Print = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_Merge = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnAssign = New System.Windows.Forms.ToolStripSplitButton
        Me.btnAssignOther = New System.Windows.Forms.ToolStripMenuItem
        Me.btnAssignMe = New System.Windows.Forms.ToolStripMenuItem
        Me.BtnFilter = New System.Windows.Forms.ToolStripSplitButton
        Me.BtnClearFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnFilterMarkBlank = New System.Windows.Forms.ToolStripMenuItem
        Me.btnFilterMarkRed = New System.Windows.Forms.ToolStripMenuItem
        Me.btnFilterMarkYellow = New System.Windows.Forms.ToolStripMenuItem
        Me.btnFilterMarkGreen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnStartFlow = New System.Windows.Forms.ToolStripButton
        Me.btnFlowToUser = New System.Windows.Forms.ToolStripButton
        Me.btnStartPaymentFlow = New System.Windows.Forms.ToolStripButton
        Me.btnRetryPayment = New System.Windows.Forms.ToolStripButton
        Me.btnReassign = New System.Windows.Forms.ToolStripSplitButton
        Me.btnApprove = New System.Windows.Forms.ToolStripButton
        Me.btnApproveAndPay = New System.Windows.Forms.ToolStripButton
        Me.btnApproveInNovemberFirst = New System.Windows.Forms.ToolStripButton
        Me.btnMoveDocuments = New System.Windows.Forms.ToolStripButton
        Me.btnPayed = New System.Windows.Forms.ToolStripButton
        Me.btnArchive = New System.Windows.Forms.ToolStripButton
        Me.btnDecline = New System.Windows.Forms.ToolStripButton
        Me.btnDelete = New System.Windows.Forms.ToolStripButton
        Me.lblTest = New System.Windows.Forms.ToolStripLabel
        Me.btnAttain = New System.Windows.Forms.ToolStripButton
        Me.SepRelation2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnRelate = New System.Windows.Forms.ToolStripButton
        Me.btnCancelRelations = New System.Windows.Forms.ToolStripButton
        Me.SepRelation1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnCancelFlow = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnNotes = New System.Windows.Forms.ToolStripButton
        Me.btnImageList = New System.Windows.Forms.ToolStripButton
        Me.btnMatch = New System.Windows.Forms.ToolStripButton
        Me.btnRequisitionView = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel_Search = New System.Windows.Forms.TableLayoutPanel
        Me.btn_Clear = New System.Windows.Forms.Button
        Me.DataGridView_Search = New System.Windows.Forms.DataGridView
        Me.Label_OCRSearch = New System.Windows.Forms.Label
        Me.TextBox_QuickSearch = New System.Windows.Forms.TextBox
        Me.TextBox_OCRSearch = New System.Windows.Forms.TextBox
        Me.Label_QuickSearch = New System.Windows.Forms.Label
        Me.Label_Limit = New System.Windows.Forms.Label
        Me.NumericUpDown_Limit = New System.Windows.Forms.NumericUpDown
        Me.CheckBox_AdvancedSearch = New System.Windows.Forms.CheckBox
        Me.btn_Search = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FiterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FilterF3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendTilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AfvisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendTilToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FilterCTRLFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartFlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OcrSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportErpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._DocumentTimer = New System.Windows.Forms.Timer(Me.components)
        Me.imgMark = New System.Windows.Forms.ImageList(Me.components)
        Me.ImgListFlow = New System.Windows.Forms.ImageList(Me.components)
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Dummy = New System.Windows.Forms.Button
        Me.bs = New System.Windows.Forms.BindingSource(Me.components)
        Me.docList = New Syveza.BFOnline.Controls.DocumentList.DocListControl()
        Me.ctxList.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel_Search.SuspendLayout()
        CType(Me.DataGridView_Search, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Limit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctxList
        '
        Me.ctxList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnMarks, Me.ctxBtnRefresh, Me.ctxBtnApprove, Me.ctxBtnPayed, Me.ctxBtnArchive, Me.ctxBtnDelete, Me.ctxBtnDecline, Me.ToolStripMenuItem1, Me.SaveColumnWidthToolStripMenuItem, Me.btnSortcolumns, Me.ctxBtnProperties, Me.ToolStripMenuItem_Print})
        Me.ctxList.Name = "ctxList"
        Me.ctxList.Size = New System.Drawing.Size(179, 252)
        '
        'btnMarks
        '
        Me.btnMarks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnMarkNone, Me.btnMarkRed, Me.btnMarkYollow, Me.btnMarkGreen})
        Me.btnMarks.Name = "btnMarks"
        Me.btnMarks.Size = New System.Drawing.Size(178, 22)
        Me.btnMarks.Text = "_Mark"
        '
        'btnMarkNone
        '
        Me.btnMarkNone.Name = "btnMarkNone"
        Me.btnMarkNone.Size = New System.Drawing.Size(113, 22)
        Me.btnMarkNone.Text = "_None"
        '
        'btnMarkRed
        '
        Me.btnMarkRed.Image = CType(resources.GetObject("btnMarkRed.Image"), System.Drawing.Image)
        Me.btnMarkRed.Name = "btnMarkRed"
        Me.btnMarkRed.Size = New System.Drawing.Size(113, 22)
        Me.btnMarkRed.Text = "_Red"
        '
        'btnMarkYollow
        '
        Me.btnMarkYollow.Image = CType(resources.GetObject("btnMarkYollow.Image"), System.Drawing.Image)
        Me.btnMarkYollow.Name = "btnMarkYollow"
        Me.btnMarkYollow.Size = New System.Drawing.Size(113, 22)
        Me.btnMarkYollow.Text = "_Yellow"
        '
        'btnMarkGreen
        '
        Me.btnMarkGreen.Image = CType(resources.GetObject("btnMarkGreen.Image"), System.Drawing.Image)
        Me.btnMarkGreen.Name = "btnMarkGreen"
        Me.btnMarkGreen.Size = New System.Drawing.Size(113, 22)
        Me.btnMarkGreen.Text = "_Green"
        '
        'ctxBtnRefresh
        '
        Me.ctxBtnRefresh.Enabled = False
        Me.ctxBtnRefresh.Image = CType(resources.GetObject("ctxBtnRefresh.Image"), System.Drawing.Image)
        Me.ctxBtnRefresh.Name = "ctxBtnRefresh"
        Me.ctxBtnRefresh.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnRefresh.Text = "_Opdater"
        '
        'ctxBtnApprove
        '
        Me.ctxBtnApprove.Image = CType(resources.GetObject("ctxBtnApprove.Image"), System.Drawing.Image)
        Me.ctxBtnApprove.Name = "ctxBtnApprove"
        Me.ctxBtnApprove.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnApprove.Text = "_Godkend"
        Me.ctxBtnApprove.Visible = False
        '
        'ctxBtnPayed
        '
        Me.ctxBtnPayed.Image = CType(resources.GetObject("ctxBtnPayed.Image"), System.Drawing.Image)
        Me.ctxBtnPayed.Name = "ctxBtnPayed"
        Me.ctxBtnPayed.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnPayed.Text = "_Betalt"
        Me.ctxBtnPayed.Visible = False
        '
        'ctxBtnArchive
        '
        Me.ctxBtnArchive.Image = CType(resources.GetObject("ctxBtnArchive.Image"), System.Drawing.Image)
        Me.ctxBtnArchive.Name = "ctxBtnArchive"
        Me.ctxBtnArchive.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnArchive.Text = "_Archive"
        Me.ctxBtnArchive.Visible = False
        '
        'ctxBtnDelete
        '
        Me.ctxBtnDelete.Image = CType(resources.GetObject("ctxBtnDelete.Image"), System.Drawing.Image)
        Me.ctxBtnDelete.Name = "ctxBtnDelete"
        Me.ctxBtnDelete.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnDelete.Text = "_Delete"
        Me.ctxBtnDelete.Visible = False
        '
        'ctxBtnDecline
        '
        Me.ctxBtnDecline.Image = CType(resources.GetObject("ctxBtnDecline.Image"), System.Drawing.Image)
        Me.ctxBtnDecline.Name = "ctxBtnDecline"
        Me.ctxBtnDecline.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnDecline.Text = "_Afvis"
        Me.ctxBtnDecline.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(175, 6)
        '
        'SaveColumnWidthToolStripMenuItem
        '
        Me.SaveColumnWidthToolStripMenuItem.Image = CType(resources.GetObject("SaveColumnWidthToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveColumnWidthToolStripMenuItem.Name = "SaveColumnWidthToolStripMenuItem"
        Me.SaveColumnWidthToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.SaveColumnWidthToolStripMenuItem.Text = "_SaveColumnWidth"
        '
        'btnSortcolumns
        '
        Me.btnSortcolumns.Image = CType(resources.GetObject("btnSortcolumns.Image"), System.Drawing.Image)
        Me.btnSortcolumns.Name = "btnSortcolumns"
        Me.btnSortcolumns.Size = New System.Drawing.Size(178, 22)
        Me.btnSortcolumns.Text = "__SortColumns"
        '
        'ctxBtnProperties
        '
        Me.ctxBtnProperties.Name = "ctxBtnProperties"
        Me.ctxBtnProperties.Size = New System.Drawing.Size(178, 22)
        Me.ctxBtnProperties.Text = "Egenskaber"
        '
        'ToolStripMenuItem_Print
        '
        Me.ToolStripMenuItem_Print.Name = "ToolStripMenuItem_Print"
        Me.ToolStripMenuItem_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_Print.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem_Print.Text = "Print"
        Me.ToolStripMenuItem_Print.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Enabled = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.ToolStripSeparator5, Me.btnExcel, Me.ToolStripSeparator8, Me.ToolStripButton_Save, Me.ToolStripButton_Mail, Me.ToolStripButton_Print, Me.ToolStripButton_Merge, Me.ToolStripSeparator2, Me.btnAssign, Me.BtnFilter, Me.ToolStripSeparator1, Me.btnStartFlow, Me.btnFlowToUser, Me.btnStartPaymentFlow, Me.btnRetryPayment, Me.btnReassign, Me.btnApprove, Me.btnApproveAndPay, Me.btnApproveInNovemberFirst, Me.btnMoveDocuments, Me.btnPayed, Me.btnArchive, Me.btnDecline, Me.btnDelete, Me.lblTest, Me.btnAttain, Me.SepRelation2, Me.btnRelate, Me.btnCancelRelations, Me.SepRelation1, Me.btnCancelFlow, Me.ToolStripButton1, Me.ToolStripSeparator3, Me.btnNotes, Me.btnImageList, Me.btnMatch, Me.btnRequisitionView})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(992, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnRefresh
        '
        Me.btnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btnExcel
        '
        Me.btnExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsToolStripMenuItem})
        Me.btnExcel.Image = CType(resources.GetObject("btnExcel.Image"), System.Drawing.Image)
        Me.btnExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(32, 22)
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save as"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_Save
        '
        Me.ToolStripButton_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Save.Enabled = False
        Me.ToolStripButton_Save.Image = CType(resources.GetObject("ToolStripButton_Save.Image"), System.Drawing.Image)
        Me.ToolStripButton_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Save.Name = "ToolStripButton_Save"
        Me.ToolStripButton_Save.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Mail
        '
        Me.ToolStripButton_Mail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Mail.Enabled = False
        Me.ToolStripButton_Mail.Image = CType(resources.GetObject("ToolStripButton_Mail.Image"), System.Drawing.Image)
        Me.ToolStripButton_Mail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Mail.Name = "ToolStripButton_Mail"
        Me.ToolStripButton_Mail.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Print
        '
        Me.ToolStripButton_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Print.Enabled = False
        Me.ToolStripButton_Print.Image = CType(resources.GetObject("ToolStripButton_Print.Image"), System.Drawing.Image)
        Me.ToolStripButton_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Print.Name = "ToolStripButton_Print"
        Me.ToolStripButton_Print.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Merge
        '
        Me.ToolStripButton_Merge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Merge.Enabled = False
        Me.ToolStripButton_Merge.Image = CType(resources.GetObject("ToolStripButton_Merge.Image"), System.Drawing.Image)
        Me.ToolStripButton_Merge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Merge.Name = "ToolStripButton_Merge"
        Me.ToolStripButton_Merge.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnAssign
        '
        Me.btnAssign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAssign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAssignOther, Me.btnAssignMe})
        Me.btnAssign.Image = CType(resources.GetObject("btnAssign.Image"), System.Drawing.Image)
        Me.btnAssign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.Size = New System.Drawing.Size(32, 22)
        Me.btnAssign.Visible = False
        '
        'btnAssignOther
        '
        Me.btnAssignOther.Image = CType(resources.GetObject("btnAssignOther.Image"), System.Drawing.Image)
        Me.btnAssignOther.Name = "btnAssignOther"
        Me.btnAssignOther.Size = New System.Drawing.Size(95, 22)
        '
        'btnAssignMe
        '
        Me.btnAssignMe.Image = CType(resources.GetObject("btnAssignMe.Image"), System.Drawing.Image)
        Me.btnAssignMe.Name = "btnAssignMe"
        Me.btnAssignMe.Size = New System.Drawing.Size(95, 22)
        Me.btnAssignMe.Text = "Mig"
        '
        'BtnFilter
        '
        Me.BtnFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnClearFilter, Me.ToolStripMenuItem2, Me.btnFilterMarkBlank, Me.btnFilterMarkRed, Me.btnFilterMarkYellow, Me.btnFilterMarkGreen})
        Me.BtnFilter.Image = CType(resources.GetObject("BtnFilter.Image"), System.Drawing.Image)
        Me.BtnFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnFilter.Name = "BtnFilter"
        Me.BtnFilter.Size = New System.Drawing.Size(32, 22)
        '
        'BtnClearFilter
        '
        Me.BtnClearFilter.Name = "BtnClearFilter"
        Me.BtnClearFilter.Size = New System.Drawing.Size(144, 22)
        Me.BtnClearFilter.Text = "Remove filter"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(141, 6)
        '
        'btnFilterMarkBlank
        '
        Me.btnFilterMarkBlank.Name = "btnFilterMarkBlank"
        Me.btnFilterMarkBlank.Size = New System.Drawing.Size(144, 22)
        Me.btnFilterMarkBlank.Text = "Blank"
        '
        'btnFilterMarkRed
        '
        Me.btnFilterMarkRed.Image = CType(resources.GetObject("btnFilterMarkRed.Image"), System.Drawing.Image)
        Me.btnFilterMarkRed.Name = "btnFilterMarkRed"
        Me.btnFilterMarkRed.Size = New System.Drawing.Size(144, 22)
        Me.btnFilterMarkRed.Text = "Red"
        '
        'btnFilterMarkYellow
        '
        Me.btnFilterMarkYellow.Image = CType(resources.GetObject("btnFilterMarkYellow.Image"), System.Drawing.Image)
        Me.btnFilterMarkYellow.Name = "btnFilterMarkYellow"
        Me.btnFilterMarkYellow.Size = New System.Drawing.Size(144, 22)
        Me.btnFilterMarkYellow.Text = "Yellow"
        '
        'btnFilterMarkGreen
        '
        Me.btnFilterMarkGreen.Image = CType(resources.GetObject("btnFilterMarkGreen.Image"), System.Drawing.Image)
        Me.btnFilterMarkGreen.Name = "btnFilterMarkGreen"
        Me.btnFilterMarkGreen.Size = New System.Drawing.Size(144, 22)
        Me.btnFilterMarkGreen.Text = "Green"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnStartFlow
        '
        Me.btnStartFlow.Image = CType(resources.GetObject("btnStartFlow.Image"), System.Drawing.Image)
        Me.btnStartFlow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStartFlow.Name = "btnStartFlow"
        Me.btnStartFlow.Size = New System.Drawing.Size(81, 22)
        Me.btnStartFlow.Text = "_StartFlow"
        Me.btnStartFlow.Visible = False
        '
        'btnFlowToUser
        '
        Me.btnFlowToUser.Image = My.Resources.Resources.nav_right_blue
        Me.btnFlowToUser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFlowToUser.Name = "btnFlowToUser"
        Me.btnFlowToUser.Size = New System.Drawing.Size(90, 22)
        Me.btnFlowToUser.Text = "_Videresend"
        '
        'btnStartPaymentFlow
        '
        Me.btnStartPaymentFlow.Image = My.Resources.Resources.nf_n_logo1
        Me.btnStartPaymentFlow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStartPaymentFlow.Name = "btnStartPaymentFlow"
        Me.btnStartPaymentFlow.Size = New System.Drawing.Size(97, 22)
        Me.btnStartPaymentFlow.Text = "Start betaling"
        '
        'btnRetryPayment
        '
        Me.btnRetryPayment.Image = My.Resources.Resources.nf_n_logo1
        Me.btnRetryPayment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRetryPayment.Name = "btnRetryPayment"
        Me.btnRetryPayment.Size = New System.Drawing.Size(53, 22)
        Me.btnRetryPayment.Text = "Betal"
        '
        'btnReassign
        '
        Me.btnReassign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnReassign.Image = CType(resources.GetObject("btnReassign.Image"), System.Drawing.Image)
        Me.btnReassign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReassign.Name = "btnReassign"
        Me.btnReassign.Size = New System.Drawing.Size(32, 22)
        Me.btnReassign.Visible = False
        '
        'btnApprove
        '
        Me.btnApprove.Image = CType(resources.GetObject("btnApprove.Image"), System.Drawing.Image)
        Me.btnApprove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnApprove.Name = "btnApprove"
        Me.btnApprove.Size = New System.Drawing.Size(23, 22)
        Me.btnApprove.Visible = False
        '
        'btnApproveAndPay
        '
        Me.btnApproveAndPay.Image = My.Resources.Resources.nf_n_logo1
        Me.btnApproveAndPay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnApproveAndPay.Name = "btnApproveAndPay"
        Me.btnApproveAndPay.Size = New System.Drawing.Size(117, 22)
        Me.btnApproveAndPay.Text = "Apporve and Pay"
        '
        'btnApproveInNovemberFirst
        '
        Me.btnApproveInNovemberFirst.Image = My.Resources.Resources.nf_n_logo1
        Me.btnApproveInNovemberFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnApproveInNovemberFirst.Name = "btnApproveInNovemberFirst"
        Me.btnApproveInNovemberFirst.Size = New System.Drawing.Size(72, 22)
        Me.btnApproveInNovemberFirst.Text = "Approve"
        Me.btnApproveInNovemberFirst.ToolTipText = "Approve in November First"
        '
        'btnMoveDocuments
        '
        Me.btnMoveDocuments.Image = CType(resources.GetObject("btnMoveDocuments.Image"), System.Drawing.Image)
        Me.btnMoveDocuments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoveDocuments.Name = "btnMoveDocuments"
        Me.btnMoveDocuments.Size = New System.Drawing.Size(123, 22)
        Me.btnMoveDocuments.Text = "Move documents "
        '
        'btnPayed
        '
        Me.btnPayed.Image = CType(resources.GetObject("btnPayed.Image"), System.Drawing.Image)
        Me.btnPayed.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPayed.Name = "btnPayed"
        Me.btnPayed.Size = New System.Drawing.Size(23, 22)
        Me.btnPayed.Visible = False
        '
        'btnArchive
        '
        Me.btnArchive.Image = CType(resources.GetObject("btnArchive.Image"), System.Drawing.Image)
        Me.btnArchive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnArchive.Name = "btnArchive"
        Me.btnArchive.Size = New System.Drawing.Size(23, 22)
        Me.btnArchive.Visible = False
        '
        'btnDecline
        '
        Me.btnDecline.Image = CType(resources.GetObject("btnDecline.Image"), System.Drawing.Image)
        Me.btnDecline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDecline.Name = "btnDecline"
        Me.btnDecline.Size = New System.Drawing.Size(23, 22)
        Me.btnDecline.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnDelete.Visible = False
        '
        'lblTest
        '
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(0, 22)
        '
        'btnAttain
        '
        Me.btnAttain.Image = CType(resources.GetObject("btnAttain.Image"), System.Drawing.Image)
        Me.btnAttain.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAttain.Name = "btnAttain"
        Me.btnAttain.Size = New System.Drawing.Size(103, 22)
        Me.btnAttain.Text = "_Export to ERP"
        Me.btnAttain.Visible = False
        '
        'SepRelation2
        '
        Me.SepRelation2.Name = "SepRelation2"
        Me.SepRelation2.Size = New System.Drawing.Size(6, 25)
        Me.SepRelation2.Visible = False
        '
        'btnRelate
        '
        Me.btnRelate.Image = CType(resources.GetObject("btnRelate.Image"), System.Drawing.Image)
        Me.btnRelate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRelate.Name = "btnRelate"
        Me.btnRelate.Size = New System.Drawing.Size(100, 22)
        Me.btnRelate.Text = "Opret relation"
        Me.btnRelate.Visible = False
        '
        'btnCancelRelations
        '
        Me.btnCancelRelations.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCancelRelations.Image = CType(resources.GetObject("btnCancelRelations.Image"), System.Drawing.Image)
        Me.btnCancelRelations.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelRelations.Name = "btnCancelRelations"
        Me.btnCancelRelations.Size = New System.Drawing.Size(93, 22)
        Me.btnCancelRelations.Text = "Ophæv relation"
        Me.btnCancelRelations.Visible = False
        '
        'SepRelation1
        '
        Me.SepRelation1.Name = "SepRelation1"
        Me.SepRelation1.Size = New System.Drawing.Size(6, 25)
        Me.SepRelation1.Visible = False
        '
        'btnCancelFlow
        '
        Me.btnCancelFlow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCancelFlow.Image = CType(resources.GetObject("btnCancelFlow.Image"), System.Drawing.Image)
        Me.btnCancelFlow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelFlow.Name = "btnCancelFlow"
        Me.btnCancelFlow.Size = New System.Drawing.Size(80, 22)
        Me.btnCancelFlow.Text = "_Cancel Flow"
        Me.btnCancelFlow.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(42, 22)
        Me.ToolStripButton1.Text = "XOCR"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnNotes
        '
        Me.btnNotes.Image = CType(resources.GetObject("btnNotes.Image"), System.Drawing.Image)
        Me.btnNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNotes.Name = "btnNotes"
        Me.btnNotes.Size = New System.Drawing.Size(63, 22)
        Me.btnNotes.Text = "_Notes"
        '
        'btnImageList
        '
        Me.btnImageList.Image = CType(resources.GetObject("btnImageList.Image"), System.Drawing.Image)
        Me.btnImageList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImageList.Name = "btnImageList"
        Me.btnImageList.Size = New System.Drawing.Size(23, 22)
        Me.btnImageList.Visible = False
        '
        'btnMatch
        '
        Me.btnMatch.Image = CType(resources.GetObject("btnMatch.Image"), System.Drawing.Image)
        Me.btnMatch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMatch.Name = "btnMatch"
        Me.btnMatch.Size = New System.Drawing.Size(61, 22)
        Me.btnMatch.Text = "Match"
        '
        'btnRequisitionView
        '
        Me.btnRequisitionView.Image = My.Resources.Resources.DocumentHS
        Me.btnRequisitionView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRequisitionView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRequisitionView.Name = "btnRequisitionView"
        Me.btnRequisitionView.Size = New System.Drawing.Size(129, 20)
        Me.btnRequisitionView.Text = "btnRequisitionView"
        Me.btnRequisitionView.ToolTipText = "Requisition"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "document.ico")
        Me.ImageList1.Images.SetKeyName(1, "GoLtrHS.png")
        Me.ImageList1.Images.SetKeyName(2, "delete_16x.ico")
        Me.ImageList1.Images.SetKeyName(3, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(4, "EditTableHS.png")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.docList)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel_Search)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(992, 387)
        Me.Panel1.TabIndex = 3
        '
        'TableLayoutPanel_Search
        '
        Me.TableLayoutPanel_Search.AutoSize = True
        Me.TableLayoutPanel_Search.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel_Search.ColumnCount = 9
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel_Search.Controls.Add(Me.btn_Clear, 8, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.DataGridView_Search, 0, 2)
        Me.TableLayoutPanel_Search.Controls.Add(Me.Label_OCRSearch, 2, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.TextBox_QuickSearch, 1, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.TextBox_OCRSearch, 3, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.Label_QuickSearch, 0, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.Label_Limit, 4, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.NumericUpDown_Limit, 5, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.CheckBox_AdvancedSearch, 6, 0)
        Me.TableLayoutPanel_Search.Controls.Add(Me.btn_Search, 7, 0)
        Me.TableLayoutPanel_Search.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel_Search.Location = New System.Drawing.Point(0, 2)
        Me.TableLayoutPanel_Search.Name = "TableLayoutPanel_Search"
        Me.TableLayoutPanel_Search.RowCount = 3
        Me.TableLayoutPanel_Search.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Search.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TableLayoutPanel_Search.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel_Search.Size = New System.Drawing.Size(992, 126)
        Me.TableLayoutPanel_Search.TabIndex = 2
        '
        'btn_Clear
        '
        Me.btn_Clear.Location = New System.Drawing.Point(914, 3)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(75, 23)
        Me.btn_Clear.TabIndex = 9
        Me.btn_Clear.Text = "Clean"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'DataGridView_Search
        '
        Me.DataGridView_Search.AllowUserToResizeRows = False
        Me.DataGridView_Search.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Search.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView_Search.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Search.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView_Search.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel_Search.SetColumnSpan(Me.DataGridView_Search, 9)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Search.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView_Search.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Search.Location = New System.Drawing.Point(0, 32)
        Me.DataGridView_Search.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridView_Search.Name = "DataGridView_Search"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Search.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView_Search.RowHeadersVisible = False
        Me.DataGridView_Search.RowHeadersWidth = 30
        Me.DataGridView_Search.RowTemplate.Height = 18
        Me.DataGridView_Search.Size = New System.Drawing.Size(992, 94)
        Me.DataGridView_Search.TabIndex = 7
        Me.DataGridView_Search.Visible = False
        '
        'Label_OCRSearch
        '
        Me.Label_OCRSearch.AutoSize = True
        Me.Label_OCRSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_OCRSearch.Location = New System.Drawing.Point(335, 0)
        Me.Label_OCRSearch.Name = "Label_OCRSearch"
        Me.Label_OCRSearch.Size = New System.Drawing.Size(68, 29)
        Me.Label_OCRSearch.TabIndex = 2
        Me.Label_OCRSearch.Text = "OCR search:"
        Me.Label_OCRSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_QuickSearch
        '
        Me.TextBox_QuickSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_QuickSearch.Location = New System.Drawing.Point(82, 3)
        Me.TextBox_QuickSearch.Name = "TextBox_QuickSearch"
        Me.TextBox_QuickSearch.Size = New System.Drawing.Size(247, 20)
        Me.TextBox_QuickSearch.TabIndex = 1
        '
        'TextBox_OCRSearch
        '
        Me.TextBox_OCRSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_OCRSearch.Location = New System.Drawing.Point(409, 3)
        Me.TextBox_OCRSearch.Name = "TextBox_OCRSearch"
        Me.TextBox_OCRSearch.Size = New System.Drawing.Size(247, 20)
        Me.TextBox_OCRSearch.TabIndex = 3
        '
        'Label_QuickSearch
        '
        Me.Label_QuickSearch.AutoSize = True
        Me.Label_QuickSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_QuickSearch.Location = New System.Drawing.Point(3, 0)
        Me.Label_QuickSearch.Name = "Label_QuickSearch"
        Me.Label_QuickSearch.Size = New System.Drawing.Size(73, 29)
        Me.Label_QuickSearch.TabIndex = 0
        Me.Label_QuickSearch.Text = "Quick search:"
        Me.Label_QuickSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Limit
        '
        Me.Label_Limit.AutoSize = True
        Me.Label_Limit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Limit.Location = New System.Drawing.Point(662, 0)
        Me.Label_Limit.Name = "Label_Limit"
        Me.Label_Limit.Size = New System.Drawing.Size(31, 29)
        Me.Label_Limit.TabIndex = 4
        Me.Label_Limit.Text = "Limit:"
        Me.Label_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown_Limit
        '
        Me.NumericUpDown_Limit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDown_Limit.Location = New System.Drawing.Point(699, 3)
        Me.NumericUpDown_Limit.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDown_Limit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Limit.Name = "NumericUpDown_Limit"
        Me.NumericUpDown_Limit.Size = New System.Drawing.Size(100, 20)
        Me.NumericUpDown_Limit.TabIndex = 5
        Me.NumericUpDown_Limit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown_Limit.ThousandsSeparator = True
        Me.NumericUpDown_Limit.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox_AdvancedSearch
        '
        Me.CheckBox_AdvancedSearch.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBox_AdvancedSearch.AutoSize = True
        Me.CheckBox_AdvancedSearch.Image = My.Resources.Resources.Filter2HS
        Me.CheckBox_AdvancedSearch.Location = New System.Drawing.Point(805, 3)
        Me.CheckBox_AdvancedSearch.Name = "CheckBox_AdvancedSearch"
        Me.CheckBox_AdvancedSearch.Size = New System.Drawing.Size(22, 22)
        Me.CheckBox_AdvancedSearch.TabIndex = 6
        Me.CheckBox_AdvancedSearch.UseVisualStyleBackColor = True
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(833, 3)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(75, 23)
        Me.btn_Search.TabIndex = 8
        Me.btn_Search.Text = "Filter"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FiterToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(992, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FiterToolStripMenuItem
        '
        Me.FiterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterF3ToolStripMenuItem, Me.SendTilToolStripMenuItem, Me.AfvisToolStripMenuItem, Me.SendTilToolStripMenuItem1, Me.FilterCTRLFToolStripMenuItem, Me.StartFlowToolStripMenuItem, Me.OcrSearchToolStripMenuItem, Me.ExportErpToolStripMenuItem})
        Me.FiterToolStripMenuItem.Name = "FiterToolStripMenuItem"
        Me.FiterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FiterToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.FiterToolStripMenuItem.Text = "_Filter"
        '
        'FilterF3ToolStripMenuItem
        '
        Me.FilterF3ToolStripMenuItem.Name = "FilterF3ToolStripMenuItem"
        Me.FilterF3ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.FilterF3ToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.FilterF3ToolStripMenuItem.Text = "FilterF3"
        '
        'SendTilToolStripMenuItem
        '
        Me.SendTilToolStripMenuItem.Name = "SendTilToolStripMenuItem"
        Me.SendTilToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.SendTilToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.SendTilToolStripMenuItem.Text = "_Godkend"
        '
        'AfvisToolStripMenuItem
        '
        Me.AfvisToolStripMenuItem.Name = "AfvisToolStripMenuItem"
        Me.AfvisToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.AfvisToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AfvisToolStripMenuItem.Text = "_Afvis"
        '
        'SendTilToolStripMenuItem1
        '
        Me.SendTilToolStripMenuItem1.Name = "SendTilToolStripMenuItem1"
        Me.SendTilToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.SendTilToolStripMenuItem1.Text = "_SendTil"
        '
        'FilterCTRLFToolStripMenuItem
        '
        Me.FilterCTRLFToolStripMenuItem.Name = "FilterCTRLFToolStripMenuItem"
        Me.FilterCTRLFToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FilterCTRLFToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.FilterCTRLFToolStripMenuItem.Text = "__Filter_CTRL_F"
        '
        'StartFlowToolStripMenuItem
        '
        Me.StartFlowToolStripMenuItem.Name = "StartFlowToolStripMenuItem"
        Me.StartFlowToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.StartFlowToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.StartFlowToolStripMenuItem.Text = "_StartFlow"
        '
        'OcrSearchToolStripMenuItem
        '
        Me.OcrSearchToolStripMenuItem.Name = "OcrSearchToolStripMenuItem"
        Me.OcrSearchToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.OcrSearchToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.OcrSearchToolStripMenuItem.Text = "__OcrSearch"
        '
        'ExportErpToolStripMenuItem
        '
        Me.ExportErpToolStripMenuItem.Name = "ExportErpToolStripMenuItem"
        Me.ExportErpToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportErpToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ExportErpToolStripMenuItem.Text = "_Export to ERP"
        '
        '_DocumentTimer
        '
        Me._DocumentTimer.Interval = 1000
        '
        'imgMark
        '
        Me.imgMark.ImageStream = CType(resources.GetObject("imgMark.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMark.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMark.Images.SetKeyName(0, "blank.png")
        Me.imgMark.Images.SetKeyName(1, "bullet_ball_glass_red.png")
        Me.imgMark.Images.SetKeyName(2, "bullet_ball_glass_yellow.png")
        Me.imgMark.Images.SetKeyName(3, "bullet_ball_glass_green.png")
        Me.imgMark.Images.SetKeyName(4, "red.png")
        Me.imgMark.Images.SetKeyName(5, "green.png")
        Me.imgMark.Images.SetKeyName(6, "yellow.png")
        '
        'ImgListFlow
        '
        Me.ImgListFlow.ImageStream = CType(resources.GetObject("ImgListFlow.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgListFlow.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgListFlow.Images.SetKeyName(0, "blank.png")
        Me.ImgListFlow.Images.SetKeyName(1, "bullet_ball_glass_yellow.png")
        Me.ImgListFlow.Images.SetKeyName(2, "bullet_ball_glass_red.png")
        Me.ImgListFlow.Images.SetKeyName(3, "bullet_ball_glass_red.png")
        Me.ImgListFlow.Images.SetKeyName(4, "bullet_ball_glass_green.png")
        Me.ImgListFlow.Images.SetKeyName(5, "DeleteHS.png")
        Me.ImgListFlow.Images.SetKeyName(6, "bullet_ball_glass_red.png")
        Me.ImgListFlow.Images.SetKeyName(7, "bullet_ball_glass_green.png")
        Me.ImgListFlow.Images.SetKeyName(8, "bullet_ball_glass_green.png")
        Me.ImgListFlow.Images.SetKeyName(9, "bullet_ball_glass_green.png")
        Me.ImgListFlow.Images.SetKeyName(10, "bullet_ball_glass_green.png")
        Me.ImgListFlow.Images.SetKeyName(11, "bullet_ball_glass_red.png")
        Me.ImgListFlow.Images.SetKeyName(12, "eventlogError.ico")
        Me.ImgListFlow.Images.SetKeyName(13, "DeleteHS.png")
        Me.ImgListFlow.Images.SetKeyName(14, "button_cancel.png")
        Me.ImgListFlow.Images.SetKeyName(15, "MoveToFolderHS.png")
        Me.ImgListFlow.Images.SetKeyName(16, "delete_16x.ico")
        Me.ImgListFlow.Images.SetKeyName(17, "apply.png")
        Me.ImgListFlow.Images.SetKeyName(18, "DeleteHS.png")
        Me.ImgListFlow.Images.SetKeyName(19, "HomeHS.png")
        Me.ImgListFlow.Images.SetKeyName(20, "BreakpointHS.png")
        Me.ImgListFlow.Images.SetKeyName(21, "DocumentHS.png")
        Me.ImgListFlow.Images.SetKeyName(22, "OK.bmp")
        Me.ImgListFlow.Images.SetKeyName(23, "GoLtrHS.png")
        Me.ImgListFlow.Images.SetKeyName(24, "cnrclient.png")
        Me.ImgListFlow.Images.SetKeyName(25, "loopnone.png")
        Me.ImgListFlow.Images.SetKeyName(26, "noatun.png")
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.Panel1)
        Me.ListPanel.Controls.Add(Me.ToolStrip1)
        Me.ListPanel.Controls.Add(Me.MenuStrip1)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Size = New System.Drawing.Size(992, 412)
        Me.ListPanel.TabIndex = 6
        '
        'Button_Dummy
        '
        Me.Button_Dummy.Location = New System.Drawing.Point(523, 122)
        Me.Button_Dummy.Name = "Button_Dummy"
        Me.Button_Dummy.Size = New System.Drawing.Size(75, 23)
        Me.Button_Dummy.TabIndex = 7
        Me.Button_Dummy.TabStop = False
        Me.Button_Dummy.Text = "Dummy"
        Me.Button_Dummy.UseVisualStyleBackColor = True
        '
        'bs
        '
        '
        'docList
        '
        Me.docList.ContextMenuStrip = Me.ctxList
        Me.docList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.docList.LastWhere = ""
        Me.docList.Location = New System.Drawing.Point(0, 128)
        Me.docList.MaxListCount = 0
        Me.docList.Name = "docList"
        Me.docList.Size = New System.Drawing.Size(992, 259)
        Me.docList.TabIndex = 3
        '
        'ctrlDataList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.Button_Dummy)
        Me.Name = "ctrlDataList"
        Me.Size = New System.Drawing.Size(992, 412)
        Me.ctxList.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel_Search.ResumeLayout(False)
        Me.TableLayoutPanel_Search.PerformLayout()
        CType(Me.DataGridView_Search, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Limit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        CType(Me.bs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
