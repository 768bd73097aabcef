<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropertyEditor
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
        Me.pGrid = New System.Windows.Forms.PropertyGrid()
        Me.SuspendLayout()
        '
        'pGrid
        '
        Me.pGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pGrid.Location = New System.Drawing.Point(0, 0)
        Me.pGrid.Name = "pGrid"
        Me.pGrid.Size = New System.Drawing.Size(520, 304)
        Me.pGrid.TabIndex = 0
        '
        'frmPropertyEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(520, 304)
        Me.Controls.Add(Me.pGrid)
        Me.Name = "frmPropertyEditor"
        Me.Text = "Property Editor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pGrid As System.Windows.Forms.PropertyGrid
End Class
