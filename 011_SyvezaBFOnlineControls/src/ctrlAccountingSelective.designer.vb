<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlAccountingSelective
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
        Me.panelTab = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'panelTab
        '
        Me.panelTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTab.Location = New System.Drawing.Point(0, 0)
        Me.panelTab.Name = "panelTab"
        Me.panelTab.Padding = New System.Windows.Forms.Padding(3)
        Me.panelTab.Size = New System.Drawing.Size(664, 383)
        Me.panelTab.TabIndex = 0
        '
        'ctrlAccountingSelective
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.panelTab)
        Me.Name = "ctrlAccountingSelective"
        Me.Size = New System.Drawing.Size(664, 383)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelTab As System.Windows.Forms.Panel

End Class
