<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExchangeCodes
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
        Me.ExCodes = New Syveza.BFOnline.Controls.ctrlExchangeCodes()
        Me.SuspendLayout()
        '
        'ExCodes
        '
        Me.ExCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExCodes.Location = New System.Drawing.Point(0, 0)
        Me.ExCodes.Name = "ExCodes"
        Me.ExCodes.Size = New System.Drawing.Size(541, 611)
        Me.ExCodes.TabIndex = 0
        '
        'frmExchangeCodes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(541, 611)
        Me.Controls.Add(Me.ExCodes)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmExchangeCodes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmExchangeCodes"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ExCodes As Syveza.BFOnline.Controls.ctrlExchangeCodes
End Class
