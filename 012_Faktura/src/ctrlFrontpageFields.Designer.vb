<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFrontpageFields
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlFrontpageFields))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFields = New System.Windows.Forms.TabPage()
        Me.Splitnotes = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panelDublicates = New System.Windows.Forms.Panel()
        Me.btnShowDublicates = New System.Windows.Forms.LinkLabel()
        Me.lblDublicates = New System.Windows.Forms.Label()
        Me.Fields = New ctrlFields()
        Me.ctNotes2 = New Syveza.BFOnline.Controls.ctrlNotes()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnBack = New System.Windows.Forms.ToolStripButton()
        Me.btnNext = New System.Windows.Forms.ToolStripButton()
        Me.tabHistory = New System.Windows.Forms.TabPage()
        Me.History = New ctrlHistory()
        Me.tabNotes = New System.Windows.Forms.TabPage()
        Me.Notes = New Syveza.BFOnline.Controls.ctrlNotes()
        Me.tabFlow = New System.Windows.Forms.TabPage()
        Me.ctReplies = New ctrlFlowReplies()
        Me.lblFlowStatus = New System.Windows.Forms.Label()
        Me.TabOwners = New System.Windows.Forms.TabPage()
        Me.ctOwners = New ctrlDocumentOwners()
        Me.TabFiles = New System.Windows.Forms.TabPage()
        Me.ctFiles = New ctrlFilesInvoices()
        Me.OIONotificationPanel = New System.Windows.Forms.Panel()
        Me.OIONotificatonSendMailLink = New System.Windows.Forms.LinkLabel()
        Me.OIONotificationLabel = New System.Windows.Forms.Label()
        Me.LockPanel = New System.Windows.Forms.Panel()
        Me.lblLock = New System.Windows.Forms.Label()
        Me.btnCancelLock = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DelayedData = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1.SuspendLayout()
        Me.tabFields.SuspendLayout()
        CType(Me.Splitnotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitnotes.Panel1.SuspendLayout()
        Me.Splitnotes.Panel2.SuspendLayout()
        Me.Splitnotes.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panelDublicates.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tabHistory.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.tabFlow.SuspendLayout()
        Me.TabOwners.SuspendLayout()
        Me.TabFiles.SuspendLayout()
        Me.OIONotificationPanel.SuspendLayout()
        Me.LockPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.TabControl1, 2)
        Me.TabControl1.Controls.Add(Me.tabFields)
        Me.TabControl1.Controls.Add(Me.tabHistory)
        Me.TabControl1.Controls.Add(Me.tabNotes)
        Me.TabControl1.Controls.Add(Me.tabFlow)
        Me.TabControl1.Controls.Add(Me.TabOwners)
        Me.TabControl1.Controls.Add(Me.TabFiles)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(876, 444)
        Me.TabControl1.TabIndex = 2
        '
        'tabFields
        '
        Me.tabFields.Controls.Add(Me.Splitnotes)
        Me.tabFields.Controls.Add(Me.ToolStrip1)
        Me.tabFields.Location = New System.Drawing.Point(4, 22)
        Me.tabFields.Name = "tabFields"
        Me.tabFields.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFields.Size = New System.Drawing.Size(868, 418)
        Me.tabFields.TabIndex = 0
        Me.tabFields.Text = "Felter"
        Me.tabFields.UseVisualStyleBackColor = True
        '
        'Splitnotes
        '
        Me.Splitnotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitnotes.Location = New System.Drawing.Point(3, 3)
        Me.Splitnotes.Name = "Splitnotes"
        Me.Splitnotes.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitnotes.Panel1
        '
        Me.Splitnotes.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'Splitnotes.Panel2
        '
        Me.Splitnotes.Panel2.Controls.Add(Me.ctNotes2)
        Me.Splitnotes.Panel2Collapsed = True
        Me.Splitnotes.Size = New System.Drawing.Size(862, 412)
        Me.Splitnotes.SplitterDistance = 174
        Me.Splitnotes.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.panelDublicates, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Fields, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(862, 412)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'panelDublicates
        '
        Me.panelDublicates.AutoSize = True
        Me.panelDublicates.BackColor = System.Drawing.Color.IndianRed
        Me.TableLayoutPanel1.SetColumnSpan(Me.panelDublicates, 2)
        Me.panelDublicates.Controls.Add(Me.btnShowDublicates)
        Me.panelDublicates.Controls.Add(Me.lblDublicates)
        Me.panelDublicates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDublicates.Location = New System.Drawing.Point(0, 0)
        Me.panelDublicates.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDublicates.Name = "panelDublicates"
        Me.panelDublicates.Size = New System.Drawing.Size(862, 20)
        Me.panelDublicates.TabIndex = 0
        Me.panelDublicates.Visible = False
        '
        'btnShowDublicates
        '
        Me.btnShowDublicates.AutoSize = True
        Me.btnShowDublicates.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnShowDublicates.ForeColor = System.Drawing.Color.White
        Me.btnShowDublicates.LinkColor = System.Drawing.Color.White
        Me.btnShowDublicates.Location = New System.Drawing.Point(785, 0)
        Me.btnShowDublicates.Margin = New System.Windows.Forms.Padding(0)
        Me.btnShowDublicates.Name = "btnShowDublicates"
        Me.btnShowDublicates.Padding = New System.Windows.Forms.Padding(3)
        Me.btnShowDublicates.Size = New System.Drawing.Size(77, 19)
        Me.btnShowDublicates.TabIndex = 1
        Me.btnShowDublicates.TabStop = True
        Me.btnShowDublicates.Text = "_Vis dubletter"
        Me.btnShowDublicates.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDublicates
        '
        Me.lblDublicates.AutoSize = True
        Me.lblDublicates.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblDublicates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDublicates.ForeColor = System.Drawing.Color.White
        Me.lblDublicates.Location = New System.Drawing.Point(5, 2)
        Me.lblDublicates.Margin = New System.Windows.Forms.Padding(5)
        Me.lblDublicates.Name = "lblDublicates"
        Me.lblDublicates.Size = New System.Drawing.Size(128, 13)
        Me.lblDublicates.TabIndex = 0
        Me.lblDublicates.Text = "_Dublicates detected"
        '
        'Fields
        '
        Me.Fields.AutoScroll = True
        Me.Fields.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Fields, 2)
        Me.Fields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Fields.LastControl = Nothing
        Me.Fields.Location = New System.Drawing.Point(0, 20)
        Me.Fields.Margin = New System.Windows.Forms.Padding(0)
        Me.Fields.Name = "Fields"
        Me.Fields.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Fields.Size = New System.Drawing.Size(862, 392)
        Me.Fields.TabIndex = 1
        '
        'ctNotes2
        '
        Me.ctNotes2.AllowNewNotes = True
        Me.ctNotes2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctNotes2.Location = New System.Drawing.Point(0, 0)
        Me.ctNotes2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctNotes2.Name = "ctNotes2"
        Me.ctNotes2.Padding = New System.Windows.Forms.Padding(3)
        Me.ctNotes2.Regarding = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.ctNotes2.Size = New System.Drawing.Size(150, 46)
        Me.ctNotes2.TabIndex = 0
        Me.ctNotes2.ViewStyle = Syveza.BFOnline.Controls.ctrlNotes.NoteViewStyle.Normal
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBack, Me.btnNext})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(862, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Visible = False
        '
        'btnBack
        '
        Me.btnBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(23, 22)
        '
        'btnNext
        '
        Me.btnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(23, 22)
        '
        'tabHistory
        '
        Me.tabHistory.Controls.Add(Me.History)
        Me.tabHistory.Location = New System.Drawing.Point(4, 22)
        Me.tabHistory.Name = "tabHistory"
        Me.tabHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHistory.Size = New System.Drawing.Size(868, 418)
        Me.tabHistory.TabIndex = 1
        Me.tabHistory.Text = "Historik"
        Me.tabHistory.UseVisualStyleBackColor = True
        '
        'History
        '
        Me.History.Dock = System.Windows.Forms.DockStyle.Fill
        Me.History.Location = New System.Drawing.Point(3, 3)
        Me.History.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.History.Name = "History"
        Me.History.Size = New System.Drawing.Size(862, 412)
        Me.History.TabIndex = 0
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.Notes)
        Me.tabNotes.Location = New System.Drawing.Point(4, 22)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(868, 418)
        Me.tabNotes.TabIndex = 3
        Me.tabNotes.Text = "Noter"
        Me.tabNotes.UseVisualStyleBackColor = True
        '
        'Notes
        '
        Me.Notes.AllowNewNotes = True
        Me.Notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Notes.Location = New System.Drawing.Point(0, 0)
        Me.Notes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Notes.Name = "Notes"
        Me.Notes.Padding = New System.Windows.Forms.Padding(3)
        Me.Notes.Regarding = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.Notes.Size = New System.Drawing.Size(868, 418)
        Me.Notes.TabIndex = 0
        Me.Notes.ViewStyle = Syveza.BFOnline.Controls.ctrlNotes.NoteViewStyle.Normal
        '
        'tabFlow
        '
        Me.tabFlow.Controls.Add(Me.ctReplies)
        Me.tabFlow.Controls.Add(Me.lblFlowStatus)
        Me.tabFlow.Location = New System.Drawing.Point(4, 22)
        Me.tabFlow.Name = "tabFlow"
        Me.tabFlow.Size = New System.Drawing.Size(868, 418)
        Me.tabFlow.TabIndex = 4
        Me.tabFlow.Text = "_Flow"
        Me.tabFlow.UseVisualStyleBackColor = True
        '
        'ctReplies
        '
        Me.ctReplies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctReplies.Location = New System.Drawing.Point(0, 19)
        Me.ctReplies.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctReplies.Name = "ctReplies"
        Me.ctReplies.Size = New System.Drawing.Size(868, 399)
        Me.ctReplies.TabIndex = 0
        '
        'lblFlowStatus
        '
        Me.lblFlowStatus.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblFlowStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFlowStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblFlowStatus.Name = "lblFlowStatus"
        Me.lblFlowStatus.Size = New System.Drawing.Size(868, 19)
        Me.lblFlowStatus.TabIndex = 1
        Me.lblFlowStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabOwners
        '
        Me.TabOwners.Controls.Add(Me.ctOwners)
        Me.TabOwners.Location = New System.Drawing.Point(4, 22)
        Me.TabOwners.Name = "TabOwners"
        Me.TabOwners.Size = New System.Drawing.Size(868, 418)
        Me.TabOwners.TabIndex = 5
        Me.TabOwners.Text = "_Owners"
        Me.TabOwners.UseVisualStyleBackColor = True
        '
        'ctOwners
        '
        Me.ctOwners.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctOwners.Location = New System.Drawing.Point(0, 0)
        Me.ctOwners.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctOwners.Name = "ctOwners"
        Me.ctOwners.Size = New System.Drawing.Size(868, 418)
        Me.ctOwners.TabIndex = 0
        '
        'TabFiles
        '
        Me.TabFiles.Controls.Add(Me.ctFiles)
        Me.TabFiles.Location = New System.Drawing.Point(4, 22)
        Me.TabFiles.Name = "TabFiles"
        Me.TabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFiles.Size = New System.Drawing.Size(868, 418)
        Me.TabFiles.TabIndex = 6
        Me.TabFiles.Text = "_Files"
        Me.TabFiles.UseVisualStyleBackColor = True
        '
        'ctFiles
        '
        Me.ctFiles.AllowDrop = True
        Me.ctFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctFiles.Location = New System.Drawing.Point(3, 3)
        Me.ctFiles.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctFiles.Name = "ctFiles"
        Me.ctFiles.Size = New System.Drawing.Size(862, 412)
        Me.ctFiles.TabIndex = 0
        '
        'OIONotificationPanel
        '
        Me.OIONotificationPanel.AutoSize = True
        Me.OIONotificationPanel.BackColor = System.Drawing.Color.Green
        Me.TableLayoutPanel2.SetColumnSpan(Me.OIONotificationPanel, 2)
        Me.OIONotificationPanel.Controls.Add(Me.OIONotificatonSendMailLink)
        Me.OIONotificationPanel.Controls.Add(Me.OIONotificationLabel)
        Me.OIONotificationPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OIONotificationPanel.Location = New System.Drawing.Point(0, 444)
        Me.OIONotificationPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.OIONotificationPanel.Name = "OIONotificationPanel"
        Me.OIONotificationPanel.Size = New System.Drawing.Size(876, 20)
        Me.OIONotificationPanel.TabIndex = 2
        Me.OIONotificationPanel.Visible = False
        '
        'OIONotificatonSendMailLink
        '
        Me.OIONotificatonSendMailLink.AutoSize = True
        Me.OIONotificatonSendMailLink.DisabledLinkColor = System.Drawing.Color.LightGray
        Me.OIONotificatonSendMailLink.Dock = System.Windows.Forms.DockStyle.Right
        Me.OIONotificatonSendMailLink.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OIONotificatonSendMailLink.LinkColor = System.Drawing.Color.White
        Me.OIONotificatonSendMailLink.Location = New System.Drawing.Point(802, 0)
        Me.OIONotificatonSendMailLink.Margin = New System.Windows.Forms.Padding(0)
        Me.OIONotificatonSendMailLink.Name = "OIONotificatonSendMailLink"
        Me.OIONotificatonSendMailLink.Padding = New System.Windows.Forms.Padding(3)
        Me.OIONotificatonSendMailLink.Size = New System.Drawing.Size(74, 20)
        Me.OIONotificatonSendMailLink.TabIndex = 6
        Me.OIONotificatonSendMailLink.TabStop = True
        Me.OIONotificatonSendMailLink.Text = "Send mail"
        '
        'OIONotificationLabel
        '
        Me.OIONotificationLabel.AutoSize = True
        Me.OIONotificationLabel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OIONotificationLabel.ForeColor = System.Drawing.Color.White
        Me.OIONotificationLabel.Location = New System.Drawing.Point(0, 0)
        Me.OIONotificationLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.OIONotificationLabel.Name = "OIONotificationLabel"
        Me.OIONotificationLabel.Padding = New System.Windows.Forms.Padding(3)
        Me.OIONotificationLabel.Size = New System.Drawing.Size(232, 20)
        Me.OIONotificationLabel.TabIndex = 8
        Me.OIONotificationLabel.Text = "Denne leverandør kan sende i OIO"
        '
        'LockPanel
        '
        Me.LockPanel.AutoSize = True
        Me.LockPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TableLayoutPanel2.SetColumnSpan(Me.LockPanel, 2)
        Me.LockPanel.Controls.Add(Me.lblLock)
        Me.LockPanel.Controls.Add(Me.btnCancelLock)
        Me.LockPanel.Controls.Add(Me.PictureBox1)
        Me.LockPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LockPanel.Location = New System.Drawing.Point(0, 464)
        Me.LockPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LockPanel.Name = "LockPanel"
        Me.LockPanel.Size = New System.Drawing.Size(876, 22)
        Me.LockPanel.TabIndex = 4
        Me.LockPanel.Visible = False
        '
        'lblLock
        '
        Me.lblLock.AutoSize = True
        Me.lblLock.Location = New System.Drawing.Point(22, 6)
        Me.lblLock.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLock.Name = "lblLock"
        Me.lblLock.Size = New System.Drawing.Size(55, 13)
        Me.lblLock.TabIndex = 7
        Me.lblLock.Text = "_lockUser"
        '
        'btnCancelLock
        '
        Me.btnCancelLock.AutoSize = True
        Me.btnCancelLock.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancelLock.Location = New System.Drawing.Point(811, 0)
        Me.btnCancelLock.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelLock.Name = "btnCancelLock"
        Me.btnCancelLock.Padding = New System.Windows.Forms.Padding(3)
        Me.btnCancelLock.Size = New System.Drawing.Size(65, 19)
        Me.btnCancelLock.TabIndex = 6
        Me.btnCancelLock.TabStop = True
        Me.btnCancelLock.Text = "Ophæv lås"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 3)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PictureBox1.Size = New System.Drawing.Size(19, 19)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'DelayedData
        '
        Me.DelayedData.Interval = 1000
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.OIONotificationPanel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LockPanel, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(876, 486)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'ctrlFrontpageFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Name = "ctrlFrontpageFields"
        Me.Size = New System.Drawing.Size(876, 486)
        Me.TabControl1.ResumeLayout(False)
        Me.tabFields.ResumeLayout(False)
        Me.tabFields.PerformLayout()
        Me.Splitnotes.Panel1.ResumeLayout(False)
        Me.Splitnotes.Panel2.ResumeLayout(False)
        CType(Me.Splitnotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitnotes.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.panelDublicates.ResumeLayout(False)
        Me.panelDublicates.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tabHistory.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabFlow.ResumeLayout(False)
        Me.TabOwners.ResumeLayout(False)
        Me.TabFiles.ResumeLayout(False)
        Me.OIONotificationPanel.ResumeLayout(False)
        Me.OIONotificationPanel.PerformLayout()
        Me.LockPanel.ResumeLayout(False)
        Me.LockPanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Fields As ctrlFields
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabFields As System.Windows.Forms.TabPage
    Friend WithEvents tabHistory As System.Windows.Forms.TabPage
    Friend WithEvents History As ctrlHistory
    Friend WithEvents tabNotes As System.Windows.Forms.TabPage
    Friend WithEvents Notes As Syveza.BFOnline.Controls.ctrlNotes
    Friend WithEvents tabFlow As System.Windows.Forms.TabPage
    Friend WithEvents ctReplies As ctrlFlowReplies
    Friend WithEvents TabOwners As System.Windows.Forms.TabPage
    Friend WithEvents ctOwners As ctrlDocumentOwners
    Friend WithEvents lblFlowStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancelLock As System.Windows.Forms.LinkLabel
    Friend WithEvents TabFiles As System.Windows.Forms.TabPage
    Friend WithEvents ctFiles As ctrlFilesInvoices
    Friend WithEvents lblDublicates As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents DelayedData As System.Windows.Forms.Timer
    Friend WithEvents Splitnotes As System.Windows.Forms.SplitContainer
    Friend WithEvents ctNotes2 As Syveza.BFOnline.Controls.ctrlNotes
    Friend WithEvents OIONotificationLabel As System.Windows.Forms.Label
    Friend WithEvents OIONotificatonSendMailLink As System.Windows.Forms.LinkLabel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panelDublicates As System.Windows.Forms.Panel
    Friend WithEvents OIONotificationPanel As System.Windows.Forms.Panel
    Friend WithEvents LockPanel As System.Windows.Forms.Panel
    Friend WithEvents btnShowDublicates As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLock As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel

End Class
