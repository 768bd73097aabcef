<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWIA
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
        Me.CtrlScan1 = New ctrlScan()
        Me.SuspendLayout()
        '
        'CtrlScan1
        '
        Me.CtrlScan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlScan1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlScan1.Name = "CtrlScan1"
        Me.CtrlScan1.Size = New System.Drawing.Size(221, 61)
        Me.CtrlScan1.TabIndex = 0
        '
        'frmWIA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(221, 61)
        Me.ControlBox = False
        Me.Controls.Add(Me.CtrlScan1)
        Me.Name = "frmWIA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlScan1 As ctrlScan
End Class
