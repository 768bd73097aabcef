<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMenuTree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlMenuTree))
        Me.Tree = New System.Windows.Forms.TreeView()
        Me.ctxTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnUpdateRowCounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.PermissionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EgenskaberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.UpdateFolderCountTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ctxTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tree
        '
        Me.Tree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tree.ContextMenuStrip = Me.ctxTree
        Me.Tree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tree.FullRowSelect = True
        Me.Tree.HideSelection = False
        Me.Tree.ImageIndex = 0
        Me.Tree.ImageList = Me.TreeImages
        Me.Tree.Location = New System.Drawing.Point(0, 3)
        Me.Tree.Name = "Tree"
        Me.Tree.SelectedImageIndex = 0
        Me.Tree.Size = New System.Drawing.Size(278, 446)
        Me.Tree.TabIndex = 0
        '
        'ctxTree
        '
        Me.ctxTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnUpdateRowCounts, Me.PermissionsToolStripMenuItem, Me.EgenskaberToolStripMenuItem})
        Me.ctxTree.Name = "ctxTree"
        Me.ctxTree.Size = New System.Drawing.Size(181, 92)
        '
        'btnUpdateRowCounts
        '
        Me.btnUpdateRowCounts.Image = My.Resources.Resources.RepeatHS
        Me.btnUpdateRowCounts.Name = "btnUpdateRowCounts"
        Me.btnUpdateRowCounts.Size = New System.Drawing.Size(180, 22)
        Me.btnUpdateRowCounts.Text = "_UpdateRowCounts"
        '
        'PermissionsToolStripMenuItem
        '
        Me.PermissionsToolStripMenuItem.Image = My.Resources.Resources.ProtectFormHS
        Me.PermissionsToolStripMenuItem.Name = "PermissionsToolStripMenuItem"
        Me.PermissionsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PermissionsToolStripMenuItem.Text = "_Permissions"
        '
        'EgenskaberToolStripMenuItem
        '
        Me.EgenskaberToolStripMenuItem.Name = "EgenskaberToolStripMenuItem"
        Me.EgenskaberToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.EgenskaberToolStripMenuItem.Text = "__Egenskaber"
        '
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImages.Images.SetKeyName(0, "Folder.ico")
        Me.TreeImages.Images.SetKeyName(1, "folderopen.ico")
        Me.TreeImages.Images.SetKeyName(2, "AlignTableCellMiddleLeftJustHS.png")
        Me.TreeImages.Images.SetKeyName(3, "search.png")
        '
        'UpdateFolderCountTimer
        '
        Me.UpdateFolderCountTimer.Interval = 600000
        '
        'ctrlMenuTree
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Tree)
        Me.Name = "ctrlMenuTree"
        Me.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Size = New System.Drawing.Size(278, 449)
        Me.ctxTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tree As System.Windows.Forms.TreeView
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
    Friend WithEvents ctxTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EgenskaberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnUpdateRowCounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFolderCountTimer As System.Windows.Forms.Timer
    Friend WithEvents PermissionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
