<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShortcutTree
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
        Me.tree = New Faktura.ctrlShortcutTree()
        Me.SuspendLayout()
        '
        'tree
        '
        Me.tree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tree.Location = New System.Drawing.Point(0, 0)
        Me.tree.Name = "tree"
        Me.tree.Size = New System.Drawing.Size(382, 434)
        Me.tree.TabIndex = 0
        '
        'frmShortcutTree
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(382, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.tree)
        Me.KeyPreview = True
        Me.Name = "frmShortcutTree"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmShortcutTree"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tree As Faktura.ctrlShortcutTree
End Class
