<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectServer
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
        Me.ctrlServer = New Faktura.ctrlAddServer()
        Me.SuspendLayout()
        '
        'ctrlServer
        '
        Me.ctrlServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlServer.Location = New System.Drawing.Point(0, 0)
        Me.ctrlServer.Name = "ctrlServer"
        Me.ctrlServer.Size = New System.Drawing.Size(338, 178)
        Me.ctrlServer.TabIndex = 0
        '
        'frmSelectServer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(338, 178)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctrlServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmSelectServer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select server"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctrlServer As ctrlAddServer
End Class
