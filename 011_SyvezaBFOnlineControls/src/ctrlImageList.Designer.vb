<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlImageList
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
        Me.Flow = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Flow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Flow.Location = New System.Drawing.Point(0, 0)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(789, 504)
        Me.Flow.TabIndex = 1
        '
        'ctrlImageList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Flow)
        Me.Name = "ctrlImageList"
        Me.Size = New System.Drawing.Size(789, 504)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow As System.Windows.Forms.FlowLayoutPanel

End Class
