<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperties_TreeMenuItem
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
        Me.CtrlProperties_TreeItem1 = New Syveza.BFOnline.Controls.ctrlProperties_TreeItem()
        Me.SuspendLayout()
        '
        'CtrlProperties_TreeItem1
        '
        Me.CtrlProperties_TreeItem1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlProperties_TreeItem1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlProperties_TreeItem1.Name = "CtrlProperties_TreeItem1"
        Me.CtrlProperties_TreeItem1.Size = New System.Drawing.Size(433, 324)
        Me.CtrlProperties_TreeItem1.TabIndex = 0
        '
        'frmProperties_TreeMenuItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(433, 324)
        Me.Controls.Add(Me.CtrlProperties_TreeItem1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmProperties_TreeMenuItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmProperties_TreeMenuItem"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlProperties_TreeItem1 As Syveza.BFOnline.Controls.ctrlProperties_TreeItem
End Class
