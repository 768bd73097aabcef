<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlReportViewer1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.PanelParms = New System.Windows.Forms.Panel
        Me.IE = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(632, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'PanelParms
        '
        Me.PanelParms.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelParms.Location = New System.Drawing.Point(0, 25)
        Me.PanelParms.Name = "PanelParms"
        Me.PanelParms.Size = New System.Drawing.Size(632, 70)
        Me.PanelParms.TabIndex = 1
        Me.PanelParms.Visible = False
        '
        'IE
        '
        Me.IE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IE.Location = New System.Drawing.Point(0, 95)
        Me.IE.MinimumSize = New System.Drawing.Size(20, 20)
        Me.IE.Name = "IE"
        Me.IE.Size = New System.Drawing.Size(632, 412)
        Me.IE.TabIndex = 2
        '
        'ctrlReportViewer1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.IE)
        Me.Controls.Add(Me.PanelParms)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctrlReportViewer1"
        Me.Size = New System.Drawing.Size(632, 507)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelParms As System.Windows.Forms.Panel
    Friend WithEvents IE As System.Windows.Forms.WebBrowser

End Class
