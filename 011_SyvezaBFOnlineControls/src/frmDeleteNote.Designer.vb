<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeleteNote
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
		Me.txtNote = New System.Windows.Forms.TextBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.count = New System.Windows.Forms.Label()
		Me.lblDeleteNote = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'txtNote
		'
		Me.txtNote.Location = New System.Drawing.Point(13, 31)
		Me.txtNote.Multiline = True
		Me.txtNote.Name = "txtNote"
		Me.txtNote.Size = New System.Drawing.Size(311, 65)
		Me.txtNote.TabIndex = 0
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(249, 102)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Button1"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Enabled = False
		Me.btnOK.Location = New System.Drawing.Point(168, 102)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "Button2"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'count
		'
		Me.count.AutoSize = True
		Me.count.Location = New System.Drawing.Point(12, 106)
		Me.count.Name = "count"
		Me.count.Size = New System.Drawing.Size(34, 13)
		Me.count.TabIndex = 3
		Me.count.Text = "count"
		'
		'lblDeleteNote
		'
		Me.lblDeleteNote.AutoSize = True
		Me.lblDeleteNote.Location = New System.Drawing.Point(12, 12)
		Me.lblDeleteNote.Margin = New System.Windows.Forms.Padding(3)
		Me.lblDeleteNote.Name = "lblDeleteNote"
		Me.lblDeleteNote.Size = New System.Drawing.Size(81, 13)
		Me.lblDeleteNote.TabIndex = 4
		Me.lblDeleteNote.Text = "_LblDeleteNote"
		'
		'frmDeleteNote
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.ClientSize = New System.Drawing.Size(336, 132)
		Me.Controls.Add(Me.lblDeleteNote)
		Me.Controls.Add(Me.count)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.txtNote)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDeleteNote"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmDeleteNote"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents txtNote As System.Windows.Forms.TextBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents count As System.Windows.Forms.Label
	Friend WithEvents lblDeleteNote As System.Windows.Forms.Label
End Class
