<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePassword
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
        Me.ctrlPwd = New Syveza.BFOnline.Controls.ctrlChangePAssword()
        Me.SuspendLayout()
        '
        'ctrlPwd
        '
        Me.ctrlPwd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlPwd.Location = New System.Drawing.Point(0, 0)
        Me.ctrlPwd.Name = "ctrlPwd"
        Me.ctrlPwd.Size = New System.Drawing.Size(329, 141)
        Me.ctrlPwd.TabIndex = 0
        '
        'frmChangePassword
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(329, 141)
        Me.Controls.Add(Me.ctrlPwd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChangePassword"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctrlPwd As Syveza.BFOnline.Controls.ctrlChangePAssword
End Class
