<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMainContents
    Inherits System.Windows.Forms.UserControl

    'Прикрывает Dispose, чтобы очистить список компонентов.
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
        Me.ControlPanel = New System.Windows.Forms.Panel()
        Me.noDocPanel = New System.Windows.Forms.Panel()
        Me.lblEmpty = New System.Windows.Forms.Label()
        Me.ReadonlyView = New ctrlReadonlyView()
        Me.cInvoicing = New ctrlInvoicing()
        Me.WhitePanel = New System.Windows.Forms.Panel()
        Me.ControlPanel.SuspendLayout()
        Me.noDocPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ControlPanel
        '
        Me.ControlPanel.BackColor = System.Drawing.Color.White
        Me.ControlPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ControlPanel.Controls.Add(Me.WhitePanel)
        Me.ControlPanel.Controls.Add(Me.ReadonlyView)
        Me.ControlPanel.Controls.Add(Me.noDocPanel)
        Me.ControlPanel.Controls.Add(Me.cInvoicing)
        Me.ControlPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPanel.Location = New System.Drawing.Point(0, 0)
        Me.ControlPanel.Name = "ControlPanel"
        Me.ControlPanel.Size = New System.Drawing.Size(570, 441)
        Me.ControlPanel.TabIndex = 2
        '
        'noDocPanel
        '
        Me.noDocPanel.BackColor = System.Drawing.Color.White
        Me.noDocPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.noDocPanel.Controls.Add(Me.lblEmpty)
        Me.noDocPanel.Location = New System.Drawing.Point(3, 118)
        Me.noDocPanel.Name = "noDocPanel"
        Me.noDocPanel.Size = New System.Drawing.Size(191, 100)
        Me.noDocPanel.TabIndex = 1
        Me.noDocPanel.Visible = False
        '
        'lblEmpty
        '
        Me.lblEmpty.AutoSize = True
        Me.lblEmpty.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpty.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblEmpty.Location = New System.Drawing.Point(12, 11)
        Me.lblEmpty.Name = "lblEmpty"
        Me.lblEmpty.Size = New System.Drawing.Size(118, 25)
        Me.lblEmpty.TabIndex = 0
        Me.lblEmpty.Text = "__lblEmpty"
        Me.lblEmpty.Visible = False
        '
        'ReadonlyView
        '
        Me.ReadonlyView.Location = New System.Drawing.Point(200, 3)
        Me.ReadonlyView.Name = "ReadonlyView"
        Me.ReadonlyView.Size = New System.Drawing.Size(218, 109)
        Me.ReadonlyView.TabIndex = 2
        Me.ReadonlyView.Visible = False
        '
        'cInvoicing
        '
        Me.cInvoicing.Location = New System.Drawing.Point(0, 0)
        Me.cInvoicing.Name = "cInvoicing"
        Me.cInvoicing.Size = New System.Drawing.Size(194, 112)
        Me.cInvoicing.TabIndex = 0
        Me.cInvoicing.Visible = False
        '
        'WhitePanel
        '
        Me.WhitePanel.BackColor = System.Drawing.Color.White
        Me.WhitePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WhitePanel.Location = New System.Drawing.Point(126, 323)
        Me.WhitePanel.Name = "WhitePanel"
        Me.WhitePanel.Size = New System.Drawing.Size(200, 100)
        Me.WhitePanel.TabIndex = 4
        Me.WhitePanel.Visible = False
        '
        'ctrlMainContents
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ControlPanel)
        Me.Name = "ctrlMainContents"
        Me.Size = New System.Drawing.Size(570, 441)
        Me.ControlPanel.ResumeLayout(False)
        Me.noDocPanel.ResumeLayout(False)
        Me.noDocPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cInvoicing As ctrlInvoicing
    Friend WithEvents ControlPanel As System.Windows.Forms.Panel
    Friend WithEvents noDocPanel As System.Windows.Forms.Panel
    Friend WithEvents lblEmpty As System.Windows.Forms.Label
    Friend WithEvents ReadonlyView As ctrlReadonlyView
    Friend WithEvents WhitePanel As System.Windows.Forms.Panel

End Class
