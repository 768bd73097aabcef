<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlComboSelectCurrenct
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
        Me.cboCur = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cboCur
        '
        Me.cboCur.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboCur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCur.FormattingEnabled = True
        Me.cboCur.Location = New System.Drawing.Point(0, 0)
        Me.cboCur.Name = "cboCur"
        Me.cboCur.Size = New System.Drawing.Size(362, 21)
        Me.cboCur.TabIndex = 0
        '
        'ctrlComboSelectCurrenct
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cboCur)
        Me.Name = "ctrlComboSelectCurrenct"
        Me.Size = New System.Drawing.Size(362, 23)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboCur As System.Windows.Forms.ComboBox
End Class
