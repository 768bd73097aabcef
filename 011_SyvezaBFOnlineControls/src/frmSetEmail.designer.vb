<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetEmail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.ctrlSetEmail = New ctrlSetEmail()
        Me.SuspendLayout()
        '
        'ctrlSetEmail
        '
        Me.ctrlSetEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSetEmail.Location = New System.Drawing.Point(3, 3)
        Me.ctrlSetEmail.Name = "ctrlSetEmail"
        Me.ctrlSetEmail.Size = New System.Drawing.Size(325, 98)
        Me.ctrlSetEmail.TabIndex = 0
        '
        'frmSetEmail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(331, 104)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctrlSetEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetEmail"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSetEmail"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctrlSetEmail As ctrlSetEmail
End Class
