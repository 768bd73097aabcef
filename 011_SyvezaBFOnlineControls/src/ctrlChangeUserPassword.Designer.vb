<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlChangeUserPassword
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
        Me.lblPwd1 = New System.Windows.Forms.Label()
        Me.lblPwd2 = New System.Windows.Forms.Label()
        Me.pwd1 = New System.Windows.Forms.TextBox()
        Me.pwd2 = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPwd1
        '
        Me.lblPwd1.AutoSize = True
        Me.lblPwd1.Location = New System.Drawing.Point(3, 9)
        Me.lblPwd1.Name = "lblPwd1"
        Me.lblPwd1.Size = New System.Drawing.Size(57, 20)
        Me.lblPwd1.TabIndex = 0
        Me.lblPwd1.Text = "Label1"
        '
        'lblPwd2
        '
        Me.lblPwd2.AutoSize = True
        Me.lblPwd2.Location = New System.Drawing.Point(3, 41)
        Me.lblPwd2.Name = "lblPwd2"
        Me.lblPwd2.Size = New System.Drawing.Size(57, 20)
        Me.lblPwd2.TabIndex = 1
        Me.lblPwd2.Text = "Label2"
        '
        'pwd1
        '
        Me.pwd1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwd1.Location = New System.Drawing.Point(121, 3)
        Me.pwd1.Name = "pwd1"
        Me.pwd1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd1.Size = New System.Drawing.Size(235, 26)
        Me.pwd1.TabIndex = 2
        '
        'pwd2
        '
        Me.pwd2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwd2.Location = New System.Drawing.Point(121, 35)
        Me.pwd2.Name = "pwd2"
        Me.pwd2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pwd2.Size = New System.Drawing.Size(235, 26)
        Me.pwd2.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(279, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 30)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(200, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 30)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'ctrlChangeUserPassword
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pwd2)
        Me.Controls.Add(Me.pwd1)
        Me.Controls.Add(Me.lblPwd2)
        Me.Controls.Add(Me.lblPwd1)
        Me.Name = "ctrlChangeUserPassword"
        Me.Size = New System.Drawing.Size(359, 113)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPwd1 As System.Windows.Forms.Label
    Friend WithEvents lblPwd2 As System.Windows.Forms.Label
    Friend WithEvents pwd1 As System.Windows.Forms.TextBox
    Friend WithEvents pwd2 As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
