<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowError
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
        Me.ctrlError = New Syveza.BFOnline.Controls.ctrlShowError()
        Me.SuspendLayout()
        '
        'ctrlError
        '
        Me.ctrlError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlError.Location = New System.Drawing.Point(0, 0)
        Me.ctrlError.Name = "ctrlError"
        Me.ctrlError.Size = New System.Drawing.Size(377, 276)
        Me.ctrlError.TabIndex = 0
        '
        'frmShowError
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(377, 276)
        Me.Controls.Add(Me.ctrlError)
        Me.MinimizeBox = False
        Me.Name = "frmShowError"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Error"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctrlError As Syveza.BFOnline.Controls.ctrlShowError
End Class
