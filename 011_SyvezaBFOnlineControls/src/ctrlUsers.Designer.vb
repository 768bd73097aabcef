<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlUsers))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnUpdate = New System.Windows.Forms.ToolStripButton()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.saveToExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnShowallusers = New System.Windows.Forms.ToolStripButton()
        Me.txtSearchBox = New System.Windows.Forms.ToolStripTextBox()
        Me.lw = New System.Windows.Forms.ListView()
        Me.colFullname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColLogin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColMax = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Flows = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Groups = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblLicenses = New System.Windows.Forms.Label()
        Me.UsersTabs = New System.Windows.Forms.TabControl()
        Me.TabUsers = New System.Windows.Forms.TabPage()
        Me.TabLog = New System.Windows.Forms.TabPage()
        Me.CtrlAdminLog1 = New SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog()
        Me.ToolStrip1.SuspendLayout()
        Me.UsersTabs.SuspendLayout()
        Me.TabUsers.SuspendLayout()
        Me.TabLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnUpdate, Me.btnNew, Me.btnEdit, Me.saveToExcel, Me.ToolStripSeparator1, Me.btnShowallusers, Me.txtSearchBox})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1106, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnUpdate
        '
        Me.btnUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUpdate.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.RepeatHS
        Me.btnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(23, 22)
        '
        'btnNew
        '
        Me.btnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNew.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.AddTableHS
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(23, 22)
        Me.btnNew.Text = "ToolStripButton1"
        Me.btnNew.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEdit.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.EditTableHS
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(23, 22)
        Me.btnEdit.Text = "ToolStripButton1"
        '
        'saveToExcel
        '
        Me.saveToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.saveToExcel.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.excel16x16
        Me.saveToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.saveToExcel.Name = "saveToExcel"
        Me.saveToExcel.Size = New System.Drawing.Size(23, 22)
        Me.saveToExcel.Text = "saveToExcel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnShowallusers
        '
        Me.btnShowallusers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnShowallusers.Image = CType(resources.GetObject("btnShowallusers.Image"), System.Drawing.Image)
        Me.btnShowallusers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowallusers.Name = "btnShowallusers"
        Me.btnShowallusers.Size = New System.Drawing.Size(30, 22)
        Me.btnShowallusers.Text = "_All"
        '
        'txtSearchBox
        '
        Me.txtSearchBox.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearchBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtSearchBox.Name = "txtSearchBox"
        Me.txtSearchBox.Padding = New System.Windows.Forms.Padding(3)
        Me.txtSearchBox.Size = New System.Drawing.Size(150, 25)
        '
        'lw
        '
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFullname, Me.ColLogin, Me.ColMax, Me.Status, Me.Flows, Me.Groups})
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.FullRowSelect = True
        Me.lw.GridLines = True
        Me.lw.HideSelection = False
        Me.lw.Location = New System.Drawing.Point(3, 3)
        Me.lw.MultiSelect = False
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(1092, 309)
        Me.lw.SmallImageList = Me.ImageList1
        Me.lw.TabIndex = 0
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'colFullname
        '
        Me.colFullname.Text = "_Fullname"
        Me.colFullname.Width = 400
        '
        'ColLogin
        '
        Me.ColLogin.Text = "_Login"
        Me.ColLogin.Width = 150
        '
        'ColMax
        '
        Me.ColMax.Text = "_maxApprove"
        Me.ColMax.Width = 113
        '
        'Status
        '
        Me.Status.Text = "_Status"
        '
        'Flows
        '
        Me.Flows.Width = 90
        '
        'Groups
        '
        Me.Groups.Text = "_Groups"
        Me.Groups.Width = 89
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "user.ico")
        Me.ImageList1.Images.SetKeyName(1, "user_DISABLED.ico")
        '
        'lblLicenses
        '
        Me.lblLicenses.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLicenses.Location = New System.Drawing.Point(0, 366)
        Me.lblLicenses.Name = "lblLicenses"
        Me.lblLicenses.Size = New System.Drawing.Size(1106, 13)
        Me.lblLicenses.TabIndex = 2
        Me.lblLicenses.Text = " - Your license does not permit more users - contact www.syveza.dk to purchas" &
    "e more licenses."
        Me.lblLicenses.Visible = False
        '
        'UsersTabs
        '
        Me.UsersTabs.Controls.Add(Me.TabUsers)
        Me.UsersTabs.Controls.Add(Me.TabLog)
        Me.UsersTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsersTabs.Location = New System.Drawing.Point(0, 25)
        Me.UsersTabs.Name = "UsersTabs"
        Me.UsersTabs.SelectedIndex = 0
        Me.UsersTabs.Size = New System.Drawing.Size(1106, 341)
        Me.UsersTabs.TabIndex = 3
        '
        'TabUsers
        '
        Me.TabUsers.Controls.Add(Me.lw)
        Me.TabUsers.Location = New System.Drawing.Point(4, 22)
        Me.TabUsers.Name = "TabUsers"
        Me.TabUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUsers.Size = New System.Drawing.Size(1098, 315)
        Me.TabUsers.TabIndex = 0
        Me.TabUsers.Text = "_Users"
        Me.TabUsers.UseVisualStyleBackColor = True
        '
        'TabLog
        '
        Me.TabLog.Controls.Add(Me.CtrlAdminLog1)
        Me.TabLog.Location = New System.Drawing.Point(4, 22)
        Me.TabLog.Name = "TabLog"
        Me.TabLog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLog.Size = New System.Drawing.Size(1098, 315)
        Me.TabLog.TabIndex = 1
        Me.TabLog.Text = "_Log"
        Me.TabLog.UseVisualStyleBackColor = True
        '
        'CtrlAdminLog1
        '
        Me.CtrlAdminLog1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlAdminLog1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlAdminLog1.Name = "CtrlAdminLog1"
        Me.CtrlAdminLog1.Size = New System.Drawing.Size(1092, 309)
        Me.CtrlAdminLog1.TabIndex = 0
        '
        'ctrlUsers
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.UsersTabs)
        Me.Controls.Add(Me.lblLicenses)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctrlUsers"
        Me.Size = New System.Drawing.Size(1106, 379)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.UsersTabs.ResumeLayout(False)
        Me.TabUsers.ResumeLayout(False)
        Me.TabLog.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents lw As System.Windows.Forms.ListView
    Friend WithEvents colFullname As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColLogin As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnShowallusers As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblLicenses As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColMax As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Groups As System.Windows.Forms.ColumnHeader
    Friend WithEvents saveToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Flows As System.Windows.Forms.ColumnHeader
    Friend WithEvents UsersTabs As System.Windows.Forms.TabControl
    Friend WithEvents TabUsers As System.Windows.Forms.TabPage
    Friend WithEvents TabLog As System.Windows.Forms.TabPage
    Friend WithEvents CtrlAdminLog1 As SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog
    Friend WithEvents txtSearchBox As System.Windows.Forms.ToolStripTextBox
End Class
