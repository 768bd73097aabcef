<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeUserPassword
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
		Me.ctPassword = New ctrlChangeUserPassword()
		Me.SuspendLayout()
		'
		'ctPassword
		'
		Me.ctPassword.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctPassword.Location = New System.Drawing.Point(0, 0)
		Me.ctPassword.Name = "ctPassword"
		Me.ctPassword.Padding = New System.Windows.Forms.Padding(10)
		Me.ctPassword.Size = New System.Drawing.Size(428, 156)
		Me.ctPassword.TabIndex = 0
		'
		'frmChangeUserPassword
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.ClientSize = New System.Drawing.Size(428, 156)
		Me.Controls.Add(Me.ctPassword)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmChangeUserPassword"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmChangeUserPassword"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ctPassword As ctrlChangeUserPassword
End Class
