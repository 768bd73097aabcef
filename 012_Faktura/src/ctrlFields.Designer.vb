<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFields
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
        Me.CtxFields = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BtnSortCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ShortcutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.LinePanel = New System.Windows.Forms.Panel()
        Me.ctPanel = New System.Windows.Forms.Panel()
        Me.lblAcceptPath = New System.Windows.Forms.Label()
        Me.CtxFields.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtxFields
        '
        Me.CtxFields.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnSortCols})
        Me.CtxFields.Name = "CtxFields"
        Me.CtxFields.Size = New System.Drawing.Size(163, 26)
        '
        'BtnSortCols
        '
        Me.BtnSortCols.Image = Global.Faktura.My.Resources.Resources.SortUpHS
        Me.BtnSortCols.Name = "BtnSortCols"
        Me.BtnSortCols.Size = New System.Drawing.Size(162, 22)
        Me.BtnSortCols.Text = "__OrderColumns"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShortcutsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(915, 25)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ShortcutsToolStripMenuItem
        '
        Me.ShortcutsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditCurrentToolStripMenuItem})
        Me.ShortcutsToolStripMenuItem.Name = "ShortcutsToolStripMenuItem"
        Me.ShortcutsToolStripMenuItem.Size = New System.Drawing.Size(79, 19)
        Me.ShortcutsToolStripMenuItem.Text = "__Shortcuts"
        '
        'EditCurrentToolStripMenuItem
        '
        Me.EditCurrentToolStripMenuItem.Name = "EditCurrentToolStripMenuItem"
        Me.EditCurrentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F19
        Me.EditCurrentToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.EditCurrentToolStripMenuItem.Text = "__EditCurrent"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMessage.Location = New System.Drawing.Point(0, 407)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(915, 28)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMessage.Visible = False
        '
        'LinePanel
        '
        Me.LinePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LinePanel.Location = New System.Drawing.Point(0, 379)
        Me.LinePanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LinePanel.Name = "LinePanel"
        Me.LinePanel.Size = New System.Drawing.Size(915, 0)
        Me.LinePanel.TabIndex = 4
        Me.LinePanel.Visible = False
        '
        'ctPanel
        '
        Me.ctPanel.AutoScroll = True
        Me.ctPanel.AutoSize = True
        Me.ctPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ctPanel.ContextMenuStrip = Me.CtxFields
        Me.ctPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctPanel.Location = New System.Drawing.Point(0, 0)
        Me.ctPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctPanel.Name = "ctPanel"
        Me.ctPanel.Size = New System.Drawing.Size(915, 379)
        Me.ctPanel.TabIndex = 1
        Me.ctPanel.Visible = False
        '
        'lblAcceptPath
        '
        Me.lblAcceptPath.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblAcceptPath.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblAcceptPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcceptPath.Location = New System.Drawing.Point(0, 379)
        Me.lblAcceptPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAcceptPath.Name = "lblAcceptPath"
        Me.lblAcceptPath.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblAcceptPath.Size = New System.Drawing.Size(915, 28)
        Me.lblAcceptPath.TabIndex = 5
        Me.lblAcceptPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAcceptPath.Visible = False
        '
        'ctrlFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.Controls.Add(Me.ctPanel)
        Me.Controls.Add(Me.LinePanel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lblAcceptPath)
        Me.Controls.Add(Me.lblMessage)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "ctrlFields"
        Me.Size = New System.Drawing.Size(915, 435)
        Me.CtxFields.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtxFields As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BtnSortCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ShortcutsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditCurrentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LinePanel As System.Windows.Forms.Panel
    Friend WithEvents ctPanel As System.Windows.Forms.Panel
    Public WithEvents lblMessage As Label
    Public WithEvents lblAcceptPath As Label

End Class
