<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlUserIndboxManager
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
    Me.myTab = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.myTab.SuspendLayout()
    Me.SuspendLayout()
    '
    'myTab
    '
    Me.myTab.Controls.Add(Me.TabPage1)
    Me.myTab.Controls.Add(Me.TabPage2)
    Me.myTab.Dock = System.Windows.Forms.DockStyle.Fill
    Me.myTab.Location = New System.Drawing.Point(3, 3)
    Me.myTab.Name = "myTab"
    Me.myTab.SelectedIndex = 0
    Me.myTab.Size = New System.Drawing.Size(510, 393)
    Me.myTab.TabIndex = 0
    '
    'TabPage1
    '
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(502, 367)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "_Inbox"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'TabPage2
    '
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(502, 367)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "_Archive"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'ctrlUserIndboxManager
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.myTab)
    Me.Name = "ctrlUserIndboxManager"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.Size = New System.Drawing.Size(516, 399)
    Me.myTab.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents myTab As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage

End Class
