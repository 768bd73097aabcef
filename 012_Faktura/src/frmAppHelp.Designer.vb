<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppHelp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppHelp))
        Me.IE = New Faktura.ctrlAppHelp()
        Me.SuspendLayout()
        '
        'IE
        '
        Me.IE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IE.Location = New System.Drawing.Point(0, 0)
        Me.IE.Name = "IE"
        Me.IE.Size = New System.Drawing.Size(829, 446)
        Me.IE.TabIndex = 0
        '
        'frmAppHelp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(829, 446)
        Me.Controls.Add(Me.IE)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAppHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Batchflow Online Help"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents IE As Faktura.ctrlAppHelp
End Class
