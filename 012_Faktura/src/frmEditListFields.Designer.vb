<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditListFields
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
        Me.CtrlListFieldsSetup1 = New Syveza.BFOnline.Controls.ctrlListFieldsSetup()
        Me.SuspendLayout()
        '
        'CtrlListFieldsSetup1
        '
        Me.CtrlListFieldsSetup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlListFieldsSetup1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlListFieldsSetup1.Name = "CtrlListFieldsSetup1"
        Me.CtrlListFieldsSetup1.Size = New System.Drawing.Size(927, 336)
        Me.CtrlListFieldsSetup1.TabIndex = 0
        '
        'frmEditListFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(927, 336)
        Me.Controls.Add(Me.CtrlListFieldsSetup1)
        Me.Name = "frmEditListFields"
        Me.Text = "frmEditListFields"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtrlListFieldsSetup1 As Syveza.BFOnline.Controls.ctrlListFieldsSetup
End Class
