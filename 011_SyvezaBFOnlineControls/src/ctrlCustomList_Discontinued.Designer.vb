<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Obsolete> _
Partial Class ctrlCustomList_Discontinued
    Inherits System.Windows.Forms.UserControl


    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlCustomList_Discontinued))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.lblDocTotal = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblAcctotal = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnIcon = New System.Windows.Forms.ToolStripButton()
        Me.lblResult = New System.Windows.Forms.ToolStripLabel()
        Me.lstImg = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ShkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchPopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDropList = New System.Windows.Forms.PictureBox()
        Me.dg = New Syveza.BFOnline.Controls.CustomDataGridView()
        Me.ContextMenuStrip_Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_SaveColumnWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.btnDropList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblDocTotal, Me.ToolStripSeparator1, Me.lblAcctotal, Me.ToolStripSeparator2, Me.btnIcon, Me.lblResult})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(798, 23)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'lblDocTotal
        '
        Me.lblDocTotal.Name = "lblDocTotal"
        Me.lblDocTotal.Size = New System.Drawing.Size(0, 0)
        Me.lblDocTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'lblAcctotal
        '
        Me.lblAcctotal.Name = "lblAcctotal"
        Me.lblAcctotal.Size = New System.Drawing.Size(0, 0)
        Me.lblAcctotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'btnIcon
        '
        Me.btnIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnIcon.Image = CType(resources.GetObject("btnIcon.Image"), System.Drawing.Image)
        Me.btnIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnIcon.Name = "btnIcon"
        Me.btnIcon.Size = New System.Drawing.Size(23, 20)
        '
        'lblResult
        '
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(13, 15)
        Me.lblResult.Text = "0"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstImg
        '
        Me.lstImg.ImageStream = CType(resources.GetObject("lstImg.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.lstImg.TransparentColor = System.Drawing.Color.Transparent
        Me.lstImg.Images.SetKeyName(0, "bullet_ball_glass_red.png")
        Me.lstImg.Images.SetKeyName(1, "bullet_ball_glass_yellow.png")
        Me.lstImg.Images.SetKeyName(2, "bullet_ball_glass_green.png")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShkToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(798, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ShkToolStripMenuItem
        '
        Me.ShkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchPopToolStripMenuItem})
        Me.ShkToolStripMenuItem.Name = "ShkToolStripMenuItem"
        Me.ShkToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.ShkToolStripMenuItem.Text = "_Shk"
        '
        'SearchPopToolStripMenuItem
        '
        Me.SearchPopToolStripMenuItem.Name = "SearchPopToolStripMenuItem"
        Me.SearchPopToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.SearchPopToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SearchPopToolStripMenuItem.Text = "_SearchPop"
        '
        'btnDropList
        '
        Me.btnDropList.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.down
        Me.btnDropList.Location = New System.Drawing.Point(143, 26)
        Me.btnDropList.Name = "btnDropList"
        Me.btnDropList.Size = New System.Drawing.Size(17, 17)
        Me.btnDropList.TabIndex = 5
        Me.btnDropList.TabStop = False
        Me.btnDropList.Visible = False
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.ContextMenuStrip = Me.ContextMenuStrip_Menu
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dg.Location = New System.Drawing.Point(0, 23)
        Me.dg.Name = "dg"
        Me.dg.RowTemplate.Height = 18
        Me.dg.Size = New System.Drawing.Size(798, 340)
        Me.dg.TabIndex = 4
        '
        'ContextMenuStrip_Menu
        '
        Me.ContextMenuStrip_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_SaveColumnWidth})
        Me.ContextMenuStrip_Menu.Name = "ctxList"
        Me.ContextMenuStrip_Menu.Size = New System.Drawing.Size(176, 26)
        '
        'ToolStripMenuItem_SaveColumnWidth
        '
        Me.ToolStripMenuItem_SaveColumnWidth.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.saveHS
        Me.ToolStripMenuItem_SaveColumnWidth.Name = "ToolStripMenuItem_SaveColumnWidth"
        Me.ToolStripMenuItem_SaveColumnWidth.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem_SaveColumnWidth.Text = "Save column width"
        '
        'ctrlCustomList_Discontinued
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btnDropList)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "ctrlCustomList"
        Me.Size = New System.Drawing.Size(798, 363)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.btnDropList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Menu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents lblDocTotal As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblAcctotal As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblResult As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstImg As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ShkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchPopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dg As Syveza.BFOnline.Controls.CustomDataGridView
    Friend WithEvents btnDropList As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip_Menu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents ToolStripMenuItem_SaveColumnWidth As System.Windows.Forms.ToolStripMenuItem

End Class
