<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalUserMappingsAdd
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
        Me.ctGlob = New Syveza.BFOnline.Controls.ctrlGlobalUsersMappingAdd()
        Me.SuspendLayout()
        '
        'ctGlob
        '
        Me.ctGlob.AutoSize = True
        Me.ctGlob.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctGlob.Location = New System.Drawing.Point(0, 0)
        Me.ctGlob.Name = "ctGlob"
        Me.ctGlob.Size = New System.Drawing.Size(404, 144)
        Me.ctGlob.TabIndex = 0
        '
        'frmGlobalUserMappingsAdd
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(404, 144)
        Me.Controls.Add(Me.ctGlob)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmGlobalUserMappingsAdd"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add user mapping"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctGlob As ctrlGlobalUsersMappingAdd

End Class
