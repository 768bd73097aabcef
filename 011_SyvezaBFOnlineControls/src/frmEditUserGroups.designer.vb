<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditUserGroups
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
        Me.ctGroups = New Syveza.BFOnline.Controls.ctrlUsergroups()
        Me.SuspendLayout()
        '
        'ctGroups
        '
        Me.ctGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctGroups.Location = New System.Drawing.Point(0, 0)
        Me.ctGroups.Name = "ctGroups"
        Me.ctGroups.Size = New System.Drawing.Size(572, 328)
        Me.ctGroups.TabIndex = 0
        '
        'frmEditUserGroups
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(572, 328)
        Me.Controls.Add(Me.ctGroups)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmEditUserGroups"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Usergroups"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctGroups As Syveza.BFOnline.Controls.ctrlUsergroups
End Class
