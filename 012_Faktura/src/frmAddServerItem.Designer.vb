<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddServerItem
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
        Me.CtrlAddServerItem1 = New Faktura.ctrlAddServerItem()
        Me.SuspendLayout()
        '
        'CtrlAddServerItem1
        '
        Me.CtrlAddServerItem1.Location = New System.Drawing.Point(6, 1)
        Me.CtrlAddServerItem1.Name = "CtrlAddServerItem1"
        Me.CtrlAddServerItem1.Size = New System.Drawing.Size(313, 131)
        Me.CtrlAddServerItem1.TabIndex = 0
        '
        'frmAddServerItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(319, 133)
        Me.Controls.Add(Me.CtrlAddServerItem1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddServerItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add server"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlAddServerItem1 As Faktura.ctrlAddServerItem
End Class
