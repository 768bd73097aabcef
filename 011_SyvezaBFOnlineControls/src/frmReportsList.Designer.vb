<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportsList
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
        Me.ctReports = New Syveza.BFOnline.Controls.ctrlReports()
        Me.SuspendLayout()
        '
        'ctReports
        '
        Me.ctReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctReports.Location = New System.Drawing.Point(0, 0)
        Me.ctReports.Name = "ctReports"
        Me.ctReports.Size = New System.Drawing.Size(533, 334)
        Me.ctReports.TabIndex = 0
        '
        'frmReportsList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(533, 334)
        Me.Controls.Add(Me.ctReports)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmReportsList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "_Reports"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctReports As ctrlReports
End Class
