<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminFeatures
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
        Me.ctFeatures = New Faktura.ctrlAdminFeatures()
        Me.SuspendLayout()
        '
        'ctFeatures
        '
        Me.ctFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctFeatures.Location = New System.Drawing.Point(0, 0)
        Me.ctFeatures.Name = "ctFeatures"
        Me.ctFeatures.Size = New System.Drawing.Size(730, 266)
        Me.ctFeatures.TabIndex = 0
        '
        'frmAdminFeatures
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(730, 266)
        Me.Controls.Add(Me.ctFeatures)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmAdminFeatures"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Features"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctFeatures As Faktura.ctrlAdminFeatures
End Class
