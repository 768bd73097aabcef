<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlChangePAssword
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.p1 = New System.Windows.Forms.TextBox()
        Me.p2 = New System.Windows.Forms.TextBox()
        Me.lblP1 = New System.Windows.Forms.Label()
        Me.lblP2 = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.txtUSer = New System.Windows.Forms.TextBox()
        Me.lblOldPassword = New System.Windows.Forms.Label()
        Me.txtOldPassword = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(259, 110)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "__Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(191, 110)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(62, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "__Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'p1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.p1, 2)
        Me.p1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p1.Location = New System.Drawing.Point(102, 50)
        Me.p1.Margin = New System.Windows.Forms.Padding(2)
        Me.p1.Name = "p1"
        Me.p1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.p1.Size = New System.Drawing.Size(220, 20)
        Me.p1.TabIndex = 1
        '
        'p2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.p2, 2)
        Me.p2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p2.Location = New System.Drawing.Point(102, 74)
        Me.p2.Margin = New System.Windows.Forms.Padding(2)
        Me.p2.Name = "p2"
        Me.p2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.p2.Size = New System.Drawing.Size(220, 20)
        Me.p2.TabIndex = 2
        '
        'lblP1
        '
        Me.lblP1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblP1.AutoSize = True
        Me.lblP1.Location = New System.Drawing.Point(3, 53)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(74, 13)
        Me.lblP1.TabIndex = 4
        Me.lblP1.Text = "__Password 1"
        '
        'lblP2
        '
        Me.lblP2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblP2.AutoSize = True
        Me.lblP2.Location = New System.Drawing.Point(3, 77)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(74, 13)
        Me.lblP2.TabIndex = 5
        Me.lblP2.Text = "__Password 2"
        '
        'lblUser
        '
        Me.lblUser.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(3, 5)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(41, 13)
        Me.lblUser.TabIndex = 6
        Me.lblUser.Text = "__User"
        '
        'txtUSer
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtUSer, 2)
        Me.txtUSer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUSer.Location = New System.Drawing.Point(102, 2)
        Me.txtUSer.Margin = New System.Windows.Forms.Padding(2)
        Me.txtUSer.Name = "txtUSer"
        Me.txtUSer.ReadOnly = True
        Me.txtUSer.Size = New System.Drawing.Size(220, 20)
        Me.txtUSer.TabIndex = 7
        Me.txtUSer.TabStop = False
        '
        'lblOldPassword
        '
        Me.lblOldPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOldPassword.AutoSize = True
        Me.lblOldPassword.Location = New System.Drawing.Point(3, 29)
        Me.lblOldPassword.Name = "lblOldPassword"
        Me.lblOldPassword.Size = New System.Drawing.Size(81, 13)
        Me.lblOldPassword.TabIndex = 9
        Me.lblOldPassword.Text = "__OldPassword"
        '
        'txtOldPassword
        '
        Me.txtOldPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtOldPassword, 2)
        Me.txtOldPassword.Location = New System.Drawing.Point(102, 26)
        Me.txtOldPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtOldPassword.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblP2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblP1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOldPassword, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUser, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUSer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOldPassword, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.p2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.p1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(324, 136)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'ctrlChangePAssword
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlChangePAssword"
        Me.Size = New System.Drawing.Size(331, 143)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents p1 As System.Windows.Forms.TextBox
    Friend WithEvents p2 As System.Windows.Forms.TextBox
    Friend WithEvents lblP1 As System.Windows.Forms.Label
    Friend WithEvents lblP2 As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUSer As System.Windows.Forms.TextBox
    Friend WithEvents lblOldPassword As System.Windows.Forms.Label
    Friend WithEvents txtOldPassword As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
