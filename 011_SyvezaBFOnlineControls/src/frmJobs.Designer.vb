<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmJobs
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
        Me.ctJobs = New Syveza.BFOnline.Controls.ctrlJobs()
        Me.SuspendLayout()
        '
        'ctJobs
        '
        Me.ctJobs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctJobs.Location = New System.Drawing.Point(0, 0)
        Me.ctJobs.Name = "ctJobs"
        Me.ctJobs.Size = New System.Drawing.Size(596, 258)
        Me.ctJobs.TabIndex = 0
        '
        'frmJobs
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(596, 258)
        Me.Controls.Add(Me.ctJobs)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmJobs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmJobs"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctJobs As ctrlJobs
End Class
