<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlAddUser
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkChange = New System.Windows.Forms.CheckBox()
        Me.pwd1 = New System.Windows.Forms.TextBox()
        Me.pwd2 = New System.Windows.Forms.TextBox()
        Me.lblPwd1 = New System.Windows.Forms.Label()
        Me.lblPwd2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLogin
        '
        Me.lblLogin.AutoSize = True
        Me.lblLogin.Location = New System.Drawing.Point(3, 0)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(39, 13)
        Me.lblLogin.TabIndex = 0
        Me.lblLogin.Text = "_Login"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 26)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "_Name"
        '
        'txtLogin
        '
        Me.txtLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtLogin, 2)
        Me.txtLogin.Location = New System.Drawing.Point(53, 3)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(554, 20)
        Me.txtLogin.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtName, 2)
        Me.txtName.Location = New System.Drawing.Point(53, 29)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(554, 20)
        Me.txtName.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(530, 143)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(449, 143)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'chkChange
        '
        Me.chkChange.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkChange, 2)
        Me.chkChange.Location = New System.Drawing.Point(53, 107)
        Me.chkChange.Name = "chkChange"
        Me.chkChange.Size = New System.Drawing.Size(81, 17)
        Me.chkChange.TabIndex = 4
        Me.chkChange.Text = "CheckBox1"
        Me.chkChange.UseVisualStyleBackColor = True
        '
        'pwd1
        '
        Me.pwd1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.pwd1, 2)
        Me.pwd1.Location = New System.Drawing.Point(53, 55)
        Me.pwd1.Name = "pwd1"
        Me.pwd1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd1.Size = New System.Drawing.Size(554, 20)
        Me.pwd1.TabIndex = 2
        '
        'pwd2
        '
        Me.pwd2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.pwd2, 2)
        Me.pwd2.Location = New System.Drawing.Point(53, 81)
        Me.pwd2.Name = "pwd2"
        Me.pwd2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd2.Size = New System.Drawing.Size(554, 20)
        Me.pwd2.TabIndex = 3
        '
        'lblPwd1
        '
        Me.lblPwd1.AutoSize = True
        Me.lblPwd1.Location = New System.Drawing.Point(3, 52)
        Me.lblPwd1.Name = "lblPwd1"
        Me.lblPwd1.Size = New System.Drawing.Size(44, 13)
        Me.lblPwd1.TabIndex = 13
        Me.lblPwd1.Text = "lblPwd1"
        '
        'lblPwd2
        '
        Me.lblPwd2.AutoSize = True
        Me.lblPwd2.Location = New System.Drawing.Point(3, 78)
        Me.lblPwd2.Name = "lblPwd2"
        Me.lblPwd2.Size = New System.Drawing.Size(43, 13)
        Me.lblPwd2.TabIndex = 14
        Me.lblPwd2.Text = "lblpwd2"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.pwd2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPwd2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.pwd1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkChange, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLogin, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPwd1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLogin, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(610, 169)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'ctrlAddUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlAddUser"
        Me.Size = New System.Drawing.Size(610, 169)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLogin As Label
    Friend WithEvents lblName As Label
    Friend WithEvents txtLogin As TextBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents chkChange As CheckBox
    Friend WithEvents pwd1 As TextBox
    Friend WithEvents pwd2 As TextBox
    Friend WithEvents lblPwd1 As Label
    Friend WithEvents lblPwd2 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
