<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreditor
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
        Me.Cred = New Syveza.BFOnline.Controls.ctrlCreditor()
        Me.SuspendLayout()
        '
        'Cred
        '
        Me.Cred.AutoSize = True
        Me.Cred.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cred.Location = New System.Drawing.Point(0, 0)
        Me.Cred.Name = "Cred"
        Me.Cred.Size = New System.Drawing.Size(842, 604)
        Me.Cred.TabIndex = 0
        '
        'frmCreditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(842, 604)
        Me.Controls.Add(Me.Cred)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(499, 439)
        Me.Name = "frmCreditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmCreditor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cred As Syveza.BFOnline.Controls.ctrlCreditor
End Class
