<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFieldSort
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
        Me.FieldSorter = New Syveza.BFOnline.Controls.ctrlSortFields()
        Me.SuspendLayout()
        '
        'FieldSorter
        '
        Me.FieldSorter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldSorter.Location = New System.Drawing.Point(0, 0)
        Me.FieldSorter.Name = "FieldSorter"
        Me.FieldSorter.Size = New System.Drawing.Size(311, 266)
        Me.FieldSorter.TabIndex = 0
        '
        'frmEditFieldSort
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(311, 266)
        Me.Controls.Add(Me.FieldSorter)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmEditFieldSort"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditFieldSort"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FieldSorter As ctrlSortFields
End Class
