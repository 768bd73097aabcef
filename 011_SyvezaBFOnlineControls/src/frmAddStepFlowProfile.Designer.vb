<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddStepFlowProfile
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
        Me.ctProfile = New Syveza.BFOnline.Controls.ctrlStepFlowProfileAdd()
        Me.SuspendLayout()
        '
        'ctProfile
        '
        Me.ctProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctProfile.Location = New System.Drawing.Point(3, 3)
        Me.ctProfile.Name = "ctProfile"
        Me.ctProfile.Size = New System.Drawing.Size(562, 263)
        Me.ctProfile.TabIndex = 0
        '
        'frmAddStepFlowProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(568, 269)
        Me.Controls.Add(Me.ctProfile)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmAddStepFlowProfile"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAddStepFlowProfile"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctProfile As ctrlStepFlowProfileAdd
End Class
