<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterControl_Invoices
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.MenuTree = New Syveza.BFOnline.Controls.ctrlMenuTree()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FrontFields = New Faktura.ctrlFrontpageFields()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem_FocusAccounting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctrlMainContents = New Faktura.ctrlMainContents()
        Me.Splittertimer = New System.Windows.Forms.Timer(Me.components)
        Me.Statusbar = New Faktura.ctrlStatusBar()
        Me.MainMenu = New Faktura.ctrlMainMenu()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(3, 0, 0, 3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctrlMainContents)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.SplitContainer1.Size = New System.Drawing.Size(1008, 411)
        Me.SplitContainer1.SplitterDistance = 336
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.MenuTree)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Size = New System.Drawing.Size(333, 408)
        Me.SplitContainer2.SplitterDistance = 126
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 0
        '
        'MenuTree
        '
        Me.MenuTree.BackColor = System.Drawing.SystemColors.Window
        Me.MenuTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MenuTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuTree.Location = New System.Drawing.Point(0, 0)
        Me.MenuTree.Name = "MenuTree"
        Me.MenuTree.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.MenuTree.Size = New System.Drawing.Size(333, 126)
        Me.MenuTree.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.FrontFields)
        Me.Panel1.Controls.Add(Me.MenuStrip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(333, 280)
        Me.Panel1.TabIndex = 1
        '
        'FrontFields
        '
        Me.FrontFields.BackColor = System.Drawing.SystemColors.Window
        Me.FrontFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontFields.Location = New System.Drawing.Point(0, 0)
        Me.FrontFields.Name = "FrontFields"
        Me.FrontFields.Size = New System.Drawing.Size(331, 278)
        Me.FrontFields.TabIndex = 0
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_FocusAccounting})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(278, 24)
        Me.MenuStrip.TabIndex = 1
        Me.MenuStrip.Visible = False
        '
        'ToolStripMenuItem_FocusAccounting
        '
        Me.ToolStripMenuItem_FocusAccounting.Name = "ToolStripMenuItem_FocusAccounting"
        Me.ToolStripMenuItem_FocusAccounting.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_FocusAccounting.Size = New System.Drawing.Size(12, 20)
        '
        'ctrlMainContents
        '
        Me.ctrlMainContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlMainContents.Location = New System.Drawing.Point(0, 0)
        Me.ctrlMainContents.Name = "ctrlMainContents"
        Me.ctrlMainContents.Size = New System.Drawing.Size(667, 408)
        Me.ctrlMainContents.TabIndex = 0
        '
        'Splittertimer
        '
        Me.Splittertimer.Interval = 500
        '
        'Statusbar
        '
        Me.Statusbar.AutoSize = True
        Me.Statusbar.BackColor = System.Drawing.Color.LightYellow
        Me.Statusbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Statusbar.Location = New System.Drawing.Point(0, 432)
        Me.Statusbar.Name = "Statusbar"
        Me.Statusbar.Size = New System.Drawing.Size(1008, 22)
        Me.Statusbar.TabIndex = 2
        '
        'MainMenu
        '
        Me.MainMenu.AutoSize = True
        Me.MainMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.MainMenu.DisplayStyle = Faktura.ctrlMainMenu.MenuDisplayStyle.Invoices
        Me.MainMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(1008, 26)
        Me.MainMenu.TabIndex = 0
        '
        'MasterControl_Invoices
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.Controls.Add(Me.Statusbar)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MainMenu)
        Me.Name = "MasterControl_Invoices"
        Me.Size = New System.Drawing.Size(1008, 454)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainMenu As Faktura.ctrlMainMenu
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Public WithEvents MenuTree As Syveza.BFOnline.Controls.ctrlMenuTree
    Friend WithEvents FrontFields As Faktura.ctrlFrontpageFields
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctrlMainContents As Faktura.ctrlMainContents
    Friend WithEvents Splittertimer As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem_FocusAccounting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Statusbar As Faktura.ctrlStatusBar

End Class
