<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskEmailReport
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
        Me.ctTask = New Syveza.BFOnline.Controls.ctrlTaskEmailReport()
        Me.SuspendLayout()
        '
        'ctTask
        '
        Me.ctTask.AutoSize = True
        Me.ctTask.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctTask.Location = New System.Drawing.Point(0, 0)
        Me.ctTask.Name = "ctTask"
        Me.ctTask.Size = New System.Drawing.Size(798, 371)
        Me.ctTask.TabIndex = 0
        '
        'frmTaskEmailReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(798, 371)
        Me.Controls.Add(Me.ctTask)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmTaskEmailReport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctTask As ctrlTaskEmailReport
End Class
