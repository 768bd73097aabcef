<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMailSender
    Inherits System.Windows.Forms.Form

    'Form přepisuje metodu Dispose a čistí seznam součástí.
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

    'Vyžadováno Návrhářem Windows Form
    Private components As System.ComponentModel.IContainer

    'POZNÁMKA: následující procedura je vyžadována Návrhářem Windows Form
    'Může být upravena pomocí Návrháře Windows Form.  
    'Neupravovat v editoru kódu.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.username = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.isOtherSender = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.password = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.e_mail = New System.Windows.Forms.TextBox()
        Me.subject = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.textBody = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.sendToSender = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.send = New System.Windows.Forms.Button()
        Me.cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'username
        '
        Me.username.Location = New System.Drawing.Point(187, 6)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(118, 20)
        Me.username.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Other user"
        '
        'isOtherSender
        '
        Me.isOtherSender.AutoSize = True
        Me.isOtherSender.Location = New System.Drawing.Point(79, 9)
        Me.isOtherSender.Name = "isOtherSender"
        Me.isOtherSender.Size = New System.Drawing.Size(15, 14)
        Me.isOtherSender.TabIndex = 2
        Me.isOtherSender.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Username:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(330, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Password:"
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(403, 3)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(113, 20)
        Me.password.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "To: "
        '
        'e_mail
        '
        Me.e_mail.Location = New System.Drawing.Point(75, 42)
        Me.e_mail.Name = "e_mail"
        Me.e_mail.Size = New System.Drawing.Size(441, 20)
        Me.e_mail.TabIndex = 7
        '
        'subject
        '
        Me.subject.Location = New System.Drawing.Point(75, 68)
        Me.subject.Name = "subject"
        Me.subject.Size = New System.Drawing.Size(441, 20)
        Me.subject.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Subject:"
        '
        'textBody
        '
        Me.textBody.Location = New System.Drawing.Point(75, 116)
        Me.textBody.Multiline = True
        Me.textBody.Name = "textBody"
        Me.textBody.Size = New System.Drawing.Size(441, 102)
        Me.textBody.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Text:"
        '
        'sendToSender
        '
        Me.sendToSender.AutoSize = True
        Me.sendToSender.Location = New System.Drawing.Point(108, 295)
        Me.sendToSender.Name = "sendToSender"
        Me.sendToSender.Size = New System.Drawing.Size(15, 14)
        Me.sendToSender.TabIndex = 13
        Me.sendToSender.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 295)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Send to sender:"
        '
        'send
        '
        Me.send.Location = New System.Drawing.Point(360, 290)
        Me.send.Name = "send"
        Me.send.Size = New System.Drawing.Size(75, 23)
        Me.send.TabIndex = 14
        Me.send.Text = "Send"
        Me.send.UseVisualStyleBackColor = True
        '
        'cancel
        '
        Me.cancel.Location = New System.Drawing.Point(441, 290)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(75, 23)
        Me.cancel.TabIndex = 15
        Me.cancel.Text = "Cancel"
        Me.cancel.UseVisualStyleBackColor = True
        '
        'frmMailSender
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(528, 322)
        Me.ControlBox = False
        Me.Controls.Add(Me.cancel)
        Me.Controls.Add(Me.send)
        Me.Controls.Add(Me.sendToSender)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.textBody)
        Me.Controls.Add(Me.subject)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.e_mail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.isOtherSender)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.username)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMailSender"
        Me.Text = "frmMailSender"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents username As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents isOtherSender As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents password As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents e_mail As TextBox
    Friend WithEvents subject As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents textBody As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents sendToSender As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents send As Button
    Friend WithEvents cancel As Button
End Class
