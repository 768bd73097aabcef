<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalUserOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalUserOptions))
        Me.CtrlGlobalsUserOptions1 = New Syveza.BFOnline.Controls.ctrlGlobalsUserOptions()
        Me.SuspendLayout()
        '
        'CtrlGlobalsUserOptions1
        '
        Me.CtrlGlobalsUserOptions1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlGlobalsUserOptions1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlGlobalsUserOptions1.Name = "CtrlGlobalsUserOptions1"
        Me.CtrlGlobalsUserOptions1.Size = New System.Drawing.Size(492, 265)
        Me.CtrlGlobalsUserOptions1.TabIndex = 0
        '
        'frmGlobalUserOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(492, 265)
        Me.Controls.Add(Me.CtrlGlobalsUserOptions1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmGlobalUserOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGlobalUserOptions"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtrlGlobalsUserOptions1 As ctrlGlobalsUserOptions
End Class
