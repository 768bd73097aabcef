<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlFilesInvoices
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlFilesInvoices))
        Me.lw = New System.Windows.Forms.ListView()
        Me.colFilename = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAddFile = New System.Windows.Forms.ToolStripButton()
        Me.btnUploadFile = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnRename = New System.Windows.Forms.ToolStripButton()
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'lw
        '
        Me.lw.AllowDrop = true
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFilename})
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.FullRowSelect = true
        Me.lw.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lw.HideSelection = false
        Me.lw.LabelEdit = true
        Me.lw.Location = New System.Drawing.Point(0, 25)
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(286, 129)
        Me.lw.SmallImageList = Me.ImageList1
        Me.lw.TabIndex = 0
        Me.lw.UseCompatibleStateImageBehavior = false
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'colFilename
        '
        Me.colFilename.Text = "Filename"
        Me.colFilename.Width = 282
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "AttachmentHS.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.CanOverflow = false
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddFile, Me.btnUploadFile, Me.btnDelete, Me.btnRename})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(286, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAddFile
        '
        Me.btnAddFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddFile.Enabled = false
        Me.btnAddFile.Image = My.Resources.Resources.openfolderHS
        Me.btnAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(23, 22)
        '
        'btnUploadFile
        '
        Me.btnUploadFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUploadFile.Image = My.Resources.Resources.import1
        Me.btnUploadFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUploadFile.Name = "btnUploadFile"
        Me.btnUploadFile.Size = New System.Drawing.Size(23, 22)
        Me.btnUploadFile.Visible = false
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Enabled = false
        Me.btnDelete.Image = My.Resources.Resources.DeleteHS
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 22)
        '
        'btnRename
        '
        Me.btnRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRename.Enabled = false
        Me.btnRename.Image = My.Resources.Resources.EditInformationHS
        Me.btnRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(23, 22)
        Me.btnRename.Text = "_RENAME"
        '
        'ctrlFilesInvoices
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lw)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctrlFilesInvoices"
        Me.Size = New System.Drawing.Size(286, 154)
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents lw As ListView
    Friend WithEvents colFilename As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAddFile As ToolStripButton
    Friend WithEvents dlgFile As OpenFileDialog
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnUploadFile As ToolStripButton
    Friend WithEvents btnDelete As ToolStripButton
    Friend WithEvents btnRename As ToolStripButton
End Class
