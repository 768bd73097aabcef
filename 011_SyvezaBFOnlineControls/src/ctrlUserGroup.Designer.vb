<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlUserGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlUserGroup))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.AllUsers = New Syveza.BFOnline.Controls.ctrlSelectUser()
        Me.lwSel = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.AllUsers)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lwSel)
        Me.SplitContainer1.Size = New System.Drawing.Size(646, 523)
        Me.SplitContainer1.SplitterDistance = 359
        Me.SplitContainer1.TabIndex = 1
        '
        'AllUsers
        '
        Me.AllUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllUsers.Location = New System.Drawing.Point(0, 0)
        Me.AllUsers.Name = "AllUsers"
        Me.AllUsers.Size = New System.Drawing.Size(359, 523)
        Me.AllUsers.TabIndex = 0
        '
        'lwSel
        '
        Me.lwSel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lwSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lwSel.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lwSel.LargeImageList = Me.ImageList1
        Me.lwSel.Location = New System.Drawing.Point(0, 0)
        Me.lwSel.Name = "lwSel"
        Me.lwSel.Size = New System.Drawing.Size(283, 523)
        Me.lwSel.SmallImageList = Me.ImageList1
        Me.lwSel.TabIndex = 0
        Me.lwSel.UseCompatibleStateImageBehavior = False
        Me.lwSel.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "user.ico")
        '
        'ctrlUserGroup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ctrlUserGroup"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.Size = New System.Drawing.Size(646, 526)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AllUsers As ctrlSelectUser
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lwSel As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
