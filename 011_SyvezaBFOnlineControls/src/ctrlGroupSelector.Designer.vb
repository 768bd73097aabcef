<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGroupSelector
    Inherits System.Windows.Forms.UserControl

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGroupSelector))
        Me.lw = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelDescription = New System.Windows.Forms.Panel()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.panelDescription.SuspendLayout()
        Me.SuspendLayout()
        '
        'lw
        '
        Me.lw.CheckBoxes = True
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lw.Location = New System.Drawing.Point(0, 0)
        Me.lw.MultiSelect = False
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(489, 264)
        Me.lw.SmallImageList = Me.ImageList1
        Me.lw.TabIndex = 0
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 172
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 308
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "users.ico")
        '
        'panelDescription
        '
        Me.panelDescription.Controls.Add(Me.txtDescription)
        Me.panelDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelDescription.Location = New System.Drawing.Point(0, 264)
        Me.panelDescription.Name = "panelDescription"
        Me.panelDescription.Size = New System.Drawing.Size(489, 100)
        Me.panelDescription.TabIndex = 1
        Me.panelDescription.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Location = New System.Drawing.Point(0, 0)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.Size = New System.Drawing.Size(489, 100)
        Me.txtDescription.TabIndex = 0
        '
        'ctrlGroupSelector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lw)
        Me.Controls.Add(Me.panelDescription)
        Me.Name = "ctrlGroupSelector"
        Me.Size = New System.Drawing.Size(489, 364)
        Me.panelDescription.ResumeLayout(False)
        Me.panelDescription.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lw As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelDescription As System.Windows.Forms.Panel
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox

End Class
