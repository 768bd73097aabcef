<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmJobEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ctJob = New Syveza.BFOnline.Controls.ctrlJobEdit()
        Me.SuspendLayout()
        '
        'ctJob
        '
        Me.ctJob.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctJob.Location = New System.Drawing.Point(0, 0)
        Me.ctJob.Name = "ctJob"
        Me.ctJob.Size = New System.Drawing.Size(733, 377)
        Me.ctJob.TabIndex = 0
        '
        'frmJobEdit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(733, 377)
        Me.Controls.Add(Me.ctJob)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmJobEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmJobEdit"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctJob As ctrlJobEdit
End Class
