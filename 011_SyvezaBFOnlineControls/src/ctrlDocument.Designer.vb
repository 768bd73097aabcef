<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrldocument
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrldocument))
        Me.ControlPanel = New System.Windows.Forms.Panel()
        Me.btnShowIe = New System.Windows.Forms.Button()
        Me.txtocr = New System.Windows.Forms.TextBox()
        Me.lblOcr = New System.Windows.Forms.TextBox()
        Me.ErrLabel = New System.Windows.Forms.Label()
        Me.lblNotFound = New System.Windows.Forms.Label()
        Me.webView = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.btnShowDoc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnSendMail = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCollapse = New System.Windows.Forms.ToolStripButton()
        Me.BtnFirstPage = New System.Windows.Forms.ToolStripButton()
        Me.btnPrevPage = New System.Windows.Forms.ToolStripButton()
        Me.lblPageCount = New System.Windows.Forms.ToolStripLabel()
        Me.btnNextPAge = New System.Windows.Forms.ToolStripButton()
        Me.BtnLastPage = New System.Windows.Forms.ToolStripButton()
        Me.btnRelations = New System.Windows.Forms.ToolStripButton()
        Me.btnZoom = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnZoomWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZoomHeight = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZoomOriginal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAcounting = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnOCR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnRotate = New System.Windows.Forms.ToolStripButton()
        Me.btnOptimizeOCR = New System.Windows.Forms.ToolStripButton()
        Me.btnShowAttachments = New System.Windows.Forms.ToolStripButton()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ShortCutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailDocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextPaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrevPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PgDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PgUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttachmentsBar = New System.Windows.Forms.ToolStrip()
        Me.dv = New SyveZa.Batchflow4.Controls.DocumentViewer.ctrlDocumentViewer()
        Me.ControlPanel.SuspendLayout()
        CType(Me.webView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBar.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ControlPanel
        '
        Me.ControlPanel.AutoScroll = True
        Me.ControlPanel.Controls.Add(Me.btnShowIe)
        Me.ControlPanel.Controls.Add(Me.txtocr)
        Me.ControlPanel.Controls.Add(Me.lblOcr)
        Me.ControlPanel.Controls.Add(Me.ErrLabel)
        Me.ControlPanel.Controls.Add(Me.lblNotFound)
        Me.ControlPanel.Controls.Add(Me.dv)
        Me.ControlPanel.Controls.Add(Me.webView)
        Me.ControlPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPanel.Location = New System.Drawing.Point(0, 0)
        Me.ControlPanel.Name = "ControlPanel"
        Me.ControlPanel.Size = New System.Drawing.Size(875, 365)
        Me.ControlPanel.TabIndex = 2
        '
        'btnShowIe
        '
        Me.btnShowIe.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnShowIe.Location = New System.Drawing.Point(319, 73)
        Me.btnShowIe.Name = "btnShowIe"
        Me.btnShowIe.Size = New System.Drawing.Size(263, 33)
        Me.btnShowIe.TabIndex = 6
        Me.btnShowIe.Text = "Button1"
        Me.btnShowIe.UseVisualStyleBackColor = True
        Me.btnShowIe.Visible = False
        '
        'txtocr
        '
        Me.txtocr.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtocr.Location = New System.Drawing.Point(0, 0)
        Me.txtocr.Multiline = True
        Me.txtocr.Name = "txtocr"
        Me.txtocr.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtocr.Size = New System.Drawing.Size(875, 67)
        Me.txtocr.TabIndex = 5
        Me.txtocr.Visible = False
        '
        'lblOcr
        '
        Me.lblOcr.Location = New System.Drawing.Point(437, 239)
        Me.lblOcr.Multiline = True
        Me.lblOcr.Name = "lblOcr"
        Me.lblOcr.Size = New System.Drawing.Size(166, 67)
        Me.lblOcr.TabIndex = 4
        Me.lblOcr.Visible = False
        '
        'ErrLabel
        '
        Me.ErrLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ErrLabel.BackColor = System.Drawing.Color.Snow
        Me.ErrLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ErrLabel.Location = New System.Drawing.Point(128, 141)
        Me.ErrLabel.Name = "ErrLabel"
        Me.ErrLabel.Padding = New System.Windows.Forms.Padding(10)
        Me.ErrLabel.Size = New System.Drawing.Size(383, 103)
        Me.ErrLabel.TabIndex = 2
        Me.ErrLabel.Visible = False
        '
        'lblNotFound
        '
        Me.lblNotFound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNotFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblNotFound.Location = New System.Drawing.Point(0, 0)
        Me.lblNotFound.Name = "lblNotFound"
        Me.lblNotFound.Size = New System.Drawing.Size(875, 365)
        Me.lblNotFound.TabIndex = 7
        Me.lblNotFound.Text = "File not found"
        Me.lblNotFound.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNotFound.Visible = False
        '
        'webView
        '
        Me.webView.CreationProperties = Nothing
        Me.webView.DefaultBackgroundColor = System.Drawing.Color.White
        Me.webView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webView.Location = New System.Drawing.Point(0, 0)
        Me.webView.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webView.Name = "webView"
        Me.webView.Padding = New System.Windows.Forms.Padding(3)
        Me.webView.Size = New System.Drawing.Size(875, 365)
        Me.webView.TabIndex = 1
        Me.webView.ZoomFactor = 1.0R
        '
        'ToolBar
        '
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnShowDoc, Me.ToolStripSeparator2, Me.btnSave, Me.btnSendMail, Me.btnPrint, Me.ToolStripSeparator3, Me.btnCollapse, Me.BtnFirstPage, Me.btnPrevPage, Me.lblPageCount, Me.btnNextPAge, Me.BtnLastPage, Me.btnRelations, Me.btnZoom, Me.btnAcounting, Me.ToolStripSeparator1, Me.btnOCR, Me.ToolStripSeparator4, Me.btnRotate, Me.btnOptimizeOCR, Me.btnShowAttachments})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBar.Size = New System.Drawing.Size(875, 25)
        Me.ToolBar.TabIndex = 3
        Me.ToolBar.Text = "ToolStrip1"
        '
        'btnShowDoc
        '
        Me.btnShowDoc.Checked = True
        Me.btnShowDoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnShowDoc.Image = My.Resources.Resources.DocumentHS
        Me.btnShowDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowDoc.Name = "btnShowDoc"
        Me.btnShowDoc.Size = New System.Drawing.Size(100, 22)
        Me.btnShowDoc.Text = "Vis dokument"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Enabled = False
        Me.btnSave.Image = My.Resources.Resources.saveHS
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 22)
        Me.btnSave.Text = "Gem kopi af dokumentet"
        '
        'btnSendMail
        '
        Me.btnSendMail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSendMail.Image = My.Resources.Resources.mail
        Me.btnSendMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSendMail.Name = "btnSendMail"
        Me.btnSendMail.Size = New System.Drawing.Size(23, 22)
        Me.btnSendMail.Text = "Send Email"
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Enabled = False
        Me.btnPrint.Image = My.Resources.Resources.PrintHS
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnCollapse
        '
        Me.btnCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCollapse.Image = My.Resources.Resources.GoToNextMessage1
        Me.btnCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCollapse.Name = "btnCollapse"
        Me.btnCollapse.Size = New System.Drawing.Size(23, 22)
        Me.btnCollapse.Visible = False
        '
        'BtnFirstPage
        '
        Me.BtnFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnFirstPage.Image = My.Resources.Resources.DataContainer_MoveFirst
        Me.BtnFirstPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnFirstPage.Name = "BtnFirstPage"
        Me.BtnFirstPage.Size = New System.Drawing.Size(23, 22)
        Me.BtnFirstPage.Text = "FirstPage"
        '
        'btnPrevPage
        '
        Me.btnPrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrevPage.Image = My.Resources.Resources.DataContainer_MovePreviousHS
        Me.btnPrevPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrevPage.Name = "btnPrevPage"
        Me.btnPrevPage.Size = New System.Drawing.Size(23, 22)
        Me.btnPrevPage.Text = "Forrige side"
        Me.btnPrevPage.Visible = False
        '
        'lblPageCount
        '
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(24, 22)
        Me.lblPageCount.Text = "0/0"
        Me.lblPageCount.Visible = False
        '
        'btnNextPAge
        '
        Me.btnNextPAge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNextPAge.Image = My.Resources.Resources.DataContainer_MoveNextHS
        Me.btnNextPAge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNextPAge.Name = "btnNextPAge"
        Me.btnNextPAge.Size = New System.Drawing.Size(23, 22)
        Me.btnNextPAge.Text = "Næste side"
        Me.btnNextPAge.Visible = False
        '
        'BtnLastPage
        '
        Me.BtnLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnLastPage.Image = My.Resources.Resources.DataContainer_MoveLast
        Me.BtnLastPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnLastPage.Name = "BtnLastPage"
        Me.BtnLastPage.Size = New System.Drawing.Size(23, 22)
        Me.BtnLastPage.Text = "BtnLastPage"
        '
        'btnRelations
        '
        Me.btnRelations.Image = My.Resources.Resources.RelationshipsHS
        Me.btnRelations.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRelations.Name = "btnRelations"
        Me.btnRelations.Size = New System.Drawing.Size(80, 22)
        Me.btnRelations.Text = "Relationer"
        Me.btnRelations.Visible = False
        '
        'btnZoom
        '
        Me.btnZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnZoomWidth, Me.btnZoomHeight, Me.btnZoomOriginal})
        Me.btnZoom.Image = My.Resources.Resources.ResizeHS
        Me.btnZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(71, 22)
        Me.btnZoom.Text = "Zoom"
        '
        'btnZoomWidth
        '
        Me.btnZoomWidth.Name = "btnZoomWidth"
        Me.btnZoomWidth.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.btnZoomWidth.Size = New System.Drawing.Size(196, 22)
        Me.btnZoomWidth.Text = "_Bredde"
        '
        'btnZoomHeight
        '
        Me.btnZoomHeight.Name = "btnZoomHeight"
        Me.btnZoomHeight.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.btnZoomHeight.Size = New System.Drawing.Size(196, 22)
        Me.btnZoomHeight.Text = "_Højde"
        '
        'btnZoomOriginal
        '
        Me.btnZoomOriginal.Name = "btnZoomOriginal"
        Me.btnZoomOriginal.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.btnZoomOriginal.Size = New System.Drawing.Size(196, 22)
        Me.btnZoomOriginal.Text = "_Original"
        '
        'btnAcounting
        '
        Me.btnAcounting.Enabled = False
        Me.btnAcounting.Image = My.Resources.Resources.EditTableHS
        Me.btnAcounting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAcounting.Name = "btnAcounting"
        Me.btnAcounting.Size = New System.Drawing.Size(94, 22)
        Me.btnAcounting.Text = "_Accounting"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnOCR
        '
        Me.btnOCR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnOCR.Image = CType(resources.GetObject("btnOCR.Image"), System.Drawing.Image)
        Me.btnOCR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOCR.Name = "btnOCR"
        Me.btnOCR.Size = New System.Drawing.Size(35, 22)
        Me.btnOCR.Text = "OCR"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnRotate
        '
        Me.btnRotate.Image = My.Resources.Resources.Edit_RedoHS
        Me.btnRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRotate.Name = "btnRotate"
        Me.btnRotate.Size = New System.Drawing.Size(66, 22)
        Me.btnRotate.Text = "_Rotate"
        '
        'btnOptimizeOCR
        '
        Me.btnOptimizeOCR.Image = CType(resources.GetObject("btnOptimizeOCR.Image"), System.Drawing.Image)
        Me.btnOptimizeOCR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnOptimizeOCR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOptimizeOCR.Name = "btnOptimizeOCR"
        Me.btnOptimizeOCR.Size = New System.Drawing.Size(76, 22)
        Me.btnOptimizeOCR.Text = "_Optimer"
        Me.btnOptimizeOCR.Visible = False
        '
        'btnShowAttachments
        '
        Me.btnShowAttachments.Image = My.Resources.Resources.attachment_no
        Me.btnShowAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowAttachments.Name = "btnShowAttachments"
        Me.btnShowAttachments.Size = New System.Drawing.Size(100, 20)
        Me.btnShowAttachments.Text = "_Attachments"
        '
        'dlgSave
        '
        Me.dlgSave.Title = "Gem dokument"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShortCutsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(875, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ShortCutsToolStripMenuItem
        '
        Me.ShortCutsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripMenuItem, Me.EmailDocToolStripMenuItem, Me.NextPaToolStripMenuItem, Me.PrevPageToolStripMenuItem, Me.PgDownToolStripMenuItem, Me.PgUpToolStripMenuItem})
        Me.ShortCutsToolStripMenuItem.Name = "ShortCutsToolStripMenuItem"
        Me.ShortCutsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ShortCutsToolStripMenuItem.Text = "Genveje"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PrintToolStripMenuItem.Text = "__Print"
        '
        'EmailDocToolStripMenuItem
        '
        Me.EmailDocToolStripMenuItem.Name = "EmailDocToolStripMenuItem"
        Me.EmailDocToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.EmailDocToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.EmailDocToolStripMenuItem.Text = "__EmailDoc"
        '
        'NextPaToolStripMenuItem
        '
        Me.NextPaToolStripMenuItem.Name = "NextPaToolStripMenuItem"
        Me.NextPaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.NextPaToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.NextPaToolStripMenuItem.Text = "_NextPage"
        '
        'PrevPageToolStripMenuItem
        '
        Me.PrevPageToolStripMenuItem.Name = "PrevPageToolStripMenuItem"
        Me.PrevPageToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.PrevPageToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PrevPageToolStripMenuItem.Text = "_PrevPage"
        '
        'PgDownToolStripMenuItem
        '
        Me.PgDownToolStripMenuItem.Name = "PgDownToolStripMenuItem"
        Me.PgDownToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PgDownToolStripMenuItem.Text = "ToolStripMenuItem1"
        Me.PgDownToolStripMenuItem.Visible = False
        '
        'PgUpToolStripMenuItem
        '
        Me.PgUpToolStripMenuItem.Name = "PgUpToolStripMenuItem"
        Me.PgUpToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PgUpToolStripMenuItem.Text = "ToolStripMenuItem2"
        Me.PgUpToolStripMenuItem.Visible = False
        '
        'AttachmentsBar
        '
        Me.AttachmentsBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.AttachmentsBar.Location = New System.Drawing.Point(0, 25)
        Me.AttachmentsBar.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.AttachmentsBar.Name = "AttachmentsBar"
        Me.AttachmentsBar.Padding = New System.Windows.Forms.Padding(0)
        Me.AttachmentsBar.ShowItemToolTips = False
        Me.AttachmentsBar.Size = New System.Drawing.Size(875, 25)
        Me.AttachmentsBar.TabIndex = 5
        Me.AttachmentsBar.Text = "ToolStrip1"
        '
        'dv
        '
        Me.dv.CurrentPage = 0
        Me.dv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dv.Location = New System.Drawing.Point(0, 0)
        Me.dv.MouseMode = SyveZa.Batchflow4.Controls.DocumentViewer.MouseModes.Default
        Me.dv.Name = "dv"
        Me.dv.ShowMainToolbar = False
        Me.dv.ShowPageToolbar = False
        Me.dv.ShowSearchToolbar = False
        Me.dv.ShowSizeToolbar = False
        Me.dv.Size = New System.Drawing.Size(875, 365)
        Me.dv.TabIndex = 8
        Me.dv.ViewRotation = SyveZa.Batchflow4.Controls.DocumentViewer.Rotations.RotateNormal
        Me.dv.ZoomMode = SyveZa.Batchflow4.Controls.DocumentViewer.ZoomModes.FitToWidth
        '
        'ctrldocument
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.AttachmentsBar)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ControlPanel)
        Me.Name = "ctrldocument"
        Me.Size = New System.Drawing.Size(875, 365)
        Me.ControlPanel.ResumeLayout(False)
        Me.ControlPanel.PerformLayout()
        CType(Me.webView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlPanel As Panel
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnSave As ToolStripButton
    Friend WithEvents btnSendMail As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents dlgSave As SaveFileDialog
    Friend WithEvents btnPrevPage As ToolStripButton
    Friend WithEvents btnNextPAge As ToolStripButton
    Friend WithEvents ErrLabel As Label
    Friend WithEvents lblPageCount As ToolStripLabel
    Friend WithEvents btnPrint As ToolStripButton
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ShortCutsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EmailDocToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NextPaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrevPageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnZoom As ToolStripSplitButton
    Friend WithEvents btnZoomWidth As ToolStripMenuItem
    Friend WithEvents btnZoomHeight As ToolStripMenuItem
    Friend WithEvents btnZoomOriginal As ToolStripMenuItem
    Friend WithEvents btnCollapse As ToolStripButton
    Friend WithEvents btnRelations As ToolStripButton
    Friend WithEvents lblOcr As TextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents txtocr As TextBox
    Friend WithEvents btnShowIe As Button
    Public WithEvents btnAcounting As ToolStripButton
    Public WithEvents ToolBar As ToolStrip
    Public WithEvents btnShowDoc As ToolStripButton
    Public WithEvents btnOCR As ToolStripButton
    Friend WithEvents btnRotate As ToolStripButton
    Friend WithEvents btnOptimizeOCR As ToolStripButton
    Friend WithEvents BtnFirstPage As ToolStripButton
    Friend WithEvents BtnLastPage As ToolStripButton
    Friend WithEvents lblNotFound As Label
    Friend WithEvents PgDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PgUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnShowAttachments As ToolStripButton
    Public WithEvents AttachmentsBar As ToolStrip
    Friend WithEvents webView As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents dv As SyveZa.Batchflow4.Controls.DocumentViewer.ctrlDocumentViewer
End Class
