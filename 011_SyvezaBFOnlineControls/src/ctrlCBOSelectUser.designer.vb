<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlCBOSelectUser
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
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cboUser
        '
        Me.cboUser.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.Location = New System.Drawing.Point(0, 0)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(480, 21)
        Me.cboUser.TabIndex = 0
        '
        'ctrlCBOSelectUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cboUser)
        Me.Name = "ctrlCBOSelectUser"
        Me.Size = New System.Drawing.Size(480, 22)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboUser As System.Windows.Forms.ComboBox
End Class
