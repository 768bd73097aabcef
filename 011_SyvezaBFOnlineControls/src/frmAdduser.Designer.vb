<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdduser
    Inherits System.Windows.Forms.Form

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
        Me.ctUser = New Syveza.BFOnline.Controls.ctrlAddUser()
        Me.ctUserWithEmail = New Syveza.BFOnline.Controls.ctrlAddUserWithEmail()
        Me.SuspendLayout()
        '
        'ctUser
        '
        Me.ctUser.AutoSize = True
        Me.ctUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctUser.Location = New System.Drawing.Point(0, 0)
        Me.ctUser.Name = "ctUser"
        Me.ctUser.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.ctUser.Size = New System.Drawing.Size(467, 163)
        Me.ctUser.TabIndex = 0
        '
        'ctUserWithEmail
        '
        Me.ctUserWithEmail.AutoSize = True
        Me.ctUserWithEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctUserWithEmail.Location = New System.Drawing.Point(0, 0)
        Me.ctUserWithEmail.Name = "ctUserWithEmail"
        Me.ctUserWithEmail.Size = New System.Drawing.Size(467, 163)
        Me.ctUserWithEmail.TabIndex = 0
        Me.ctUserWithEmail.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)

        '
        'frmAdduser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(467, 163)
        Me.Controls.Add(Me.ctUser)
        Me.Controls.Add(Me.ctUserWithEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdduser"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctUser As Syveza.BFOnline.Controls.ctrlAddUser
    Friend WithEvents ctUserWithEmail As Syveza.BFOnline.Controls.ctrlAddUserWithEmail
End Class
