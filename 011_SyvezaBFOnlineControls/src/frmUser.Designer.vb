<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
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
        Me.ctUser = New Syveza.BFOnline.Controls.ctrlUser()
        Me.SuspendLayout()
        '
        'ctUser
        '
        Me.ctUser.AutoSize = True
        Me.ctUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctUser.Location = New System.Drawing.Point(0, 0)
        Me.ctUser.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctUser.Name = "ctUser"
        Me.ctUser.Padding = New System.Windows.Forms.Padding(3)
        Me.ctUser.Size = New System.Drawing.Size(603, 418)
        Me.ctUser.TabIndex = 1
        '
        'frmUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(603, 418)
        Me.Controls.Add(Me.ctUser)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmUser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctUser As ctrlUser
End Class
