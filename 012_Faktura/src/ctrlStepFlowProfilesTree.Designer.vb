<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlStepFlowProfilesTree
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlStepFlowProfilesTree))
    Me.tree = New System.Windows.Forms.TreeView()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.SuspendLayout()
    '
    'tree
    '
    Me.tree.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tree.ImageIndex = 0
    Me.tree.ImageList = Me.ImageList1
    Me.tree.Location = New System.Drawing.Point(0, 0)
    Me.tree.Name = "tree"
    Me.tree.SelectedImageIndex = 0
    Me.tree.Size = New System.Drawing.Size(400, 229)
    Me.tree.TabIndex = 0
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "Folder.ico")
    Me.ImageList1.Images.SetKeyName(1, "NavForward.png")
    Me.ImageList1.Images.SetKeyName(2, "folderopen.ico")
    '
    'ctrlStepFlowProfilesTree
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.tree)
    Me.Name = "ctrlStepFlowProfilesTree"
    Me.Size = New System.Drawing.Size(400, 229)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tree As System.Windows.Forms.TreeView
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
