<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeclineNote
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
		Me.ctlDeclineNote = New ctrlDeclineNote()
		Me.SuspendLayout()
		'
		'ctlDeclineNote
		'
		Me.ctlDeclineNote.AutoSize = True
		Me.ctlDeclineNote.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ctlDeclineNote.Location = New System.Drawing.Point(3, 3)
		Me.ctlDeclineNote.Name = "ctlDeclineNote"
		Me.ctlDeclineNote.Size = New System.Drawing.Size(307, 115)
		Me.ctlDeclineNote.TabIndex = 0
		'
		'frmDeclineNote
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.AutoSize = True
		Me.ClientSize = New System.Drawing.Size(313, 121)
		Me.ControlBox = False
		Me.Controls.Add(Me.ctlDeclineNote)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.Name = "frmDeclineNote"
		Me.Padding = New System.Windows.Forms.Padding(3)
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmDeclineNote"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ctlDeclineNote As ctrlDeclineNote
End Class
