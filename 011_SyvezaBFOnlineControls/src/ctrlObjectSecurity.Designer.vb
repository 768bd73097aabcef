<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlObjectSecurity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlObjectSecurity))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lwGroups = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctAccess = New Syveza.BFOnline.Controls.ctrlAccessFeatures()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lwGroups)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctAccess)
        Me.SplitContainer1.Size = New System.Drawing.Size(634, 312)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 2
        '
        'lwGroups
        '
        Me.lwGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lwGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lwGroups.FullRowSelect = True
        Me.lwGroups.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lwGroups.HideSelection = False
        Me.lwGroups.Location = New System.Drawing.Point(0, 0)
        Me.lwGroups.Name = "lwGroups"
        Me.lwGroups.Size = New System.Drawing.Size(174, 312)
        Me.lwGroups.SmallImageList = Me.ImageList1
        Me.lwGroups.TabIndex = 0
        Me.lwGroups.UseCompatibleStateImageBehavior = False
        Me.lwGroups.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 150
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "users.ico")
        '
        'ctAccess
        '
        Me.ctAccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctAccess.Location = New System.Drawing.Point(0, 0)
        Me.ctAccess.Name = "ctAccess"
        Me.ctAccess.Size = New System.Drawing.Size(456, 312)
        Me.ctAccess.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(642, 320)
        Me.Panel1.TabIndex = 3
        '
        'ctrlObjectSecurity
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctrlObjectSecurity"
        Me.Size = New System.Drawing.Size(642, 320)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lwGroups As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ctAccess As Syveza.BFOnline.Controls.ctrlAccessFeatures
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
