<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRow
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
        Me.ctRow = New Faktura.ctrlEditRow()
        Me.SuspendLayout()
        '
        'ctRow
        '
        Me.ctRow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctRow.Location = New System.Drawing.Point(0, 0)
        Me.ctRow.Name = "ctRow"
        Me.ctRow.Size = New System.Drawing.Size(702, 497)
        Me.ctRow.TabIndex = 0
        '
        'frmEditRow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(702, 497)
        Me.Controls.Add(Me.ctRow)
        Me.KeyPreview = True
        Me.Name = "frmEditRow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditRow"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctRow As ctrlEditRow
End Class
