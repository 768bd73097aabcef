<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlSelectUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlSelectUser))
        Me.lw = New System.Windows.Forms.ListView()
        Me.Navn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Login = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'lw
        '
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Navn, Me.Login})
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.FullRowSelect = True
        Me.lw.HideSelection = False
        Me.lw.LargeImageList = Me.ImageList1
        Me.lw.Location = New System.Drawing.Point(0, 0)
        Me.lw.MultiSelect = False
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(304, 343)
        Me.lw.SmallImageList = Me.ImageList1
        Me.lw.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lw.TabIndex = 0
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'Navn
        '
        Me.Navn.Text = "Navn"
        Me.Navn.Width = 200
        '
        'Login
        '
        Me.Login.Text = "Login"
        Me.Login.Width = 150
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "user.ico")
        '
        'ctrlSelectUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lw)
        Me.Name = "ctrlSelectUser"
        Me.Size = New System.Drawing.Size(304, 343)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lw As System.Windows.Forms.ListView
    Friend WithEvents Navn As System.Windows.Forms.ColumnHeader
    Friend WithEvents Login As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
