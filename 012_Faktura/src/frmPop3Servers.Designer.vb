<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPop3Servers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ctPop3 = New Faktura.ctrlPop3Servers()
        Me.SuspendLayout()
        '
        'ctPop3
        '
        Me.ctPop3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctPop3.Location = New System.Drawing.Point(0, 0)
        Me.ctPop3.Name = "ctPop3"
        Me.ctPop3.Size = New System.Drawing.Size(746, 266)
        Me.ctPop3.TabIndex = 0
        '
        'frmPop3Servers
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(746, 266)
        Me.Controls.Add(Me.ctPop3)
        Me.KeyPreview = True
        Me.Name = "frmPop3Servers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "POP3"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctPop3 As Faktura.ctrlPop3Servers
End Class
