<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditConfiguration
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
        Me.ctlConfig = New Faktura.ctrlEditConfiguration()
        Me.SuspendLayout()
        '
        'ctlConfig
        '
        Me.ctlConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlConfig.Location = New System.Drawing.Point(0, 0)
        Me.ctlConfig.Name = "ctlConfig"
        Me.ctlConfig.Size = New System.Drawing.Size(521, 368)
        Me.ctlConfig.TabIndex = 0
        '
        'frmEditConfiguration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(521, 368)
        Me.Controls.Add(Me.ctlConfig)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmEditConfiguration"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditConfiguration"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctlConfig As ctrlEditConfiguration
End Class
