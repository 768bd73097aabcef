<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditStepFlowProfiles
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
        Me.ctlProfiles = New Faktura.CtrlEditStepFlow()
        Me.SuspendLayout()
        '
        'ctlProfiles
        '
        Me.ctlProfiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlProfiles.Location = New System.Drawing.Point(0, 0)
        Me.ctlProfiles.Name = "ctlProfiles"
        Me.ctlProfiles.Size = New System.Drawing.Size(825, 300)
        Me.ctlProfiles.TabIndex = 0
        '
        'frmEditStepFlowProfiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(825, 300)
        Me.Controls.Add(Me.ctlProfiles)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmEditStepFlowProfiles"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditStepFlowProfiles"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctlProfiles As CtrlEditStepFlow
End Class
