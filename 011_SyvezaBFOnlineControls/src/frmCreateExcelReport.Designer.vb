<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateExcelReport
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
		Me.Rapport = New System.Windows.Forms.Label()
		Me.Email = New System.Windows.Forms.Label()
		Me.ReceiveDate = New System.Windows.Forms.Label()
		Me.RapportText = New System.Windows.Forms.TextBox()
		Me.EmailText = New System.Windows.Forms.TextBox()
		Me.ReceiveRimeCal = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
		Me.OKBtn = New System.Windows.Forms.Button()
		Me.CancelBtn = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Rapport
		'
		Me.Rapport.AutoSize = True
		Me.Rapport.Location = New System.Drawing.Point(12, 9)
		Me.Rapport.Name = "Rapport"
		Me.Rapport.Size = New System.Drawing.Size(51, 13)
		Me.Rapport.TabIndex = 0
		Me.Rapport.Text = "_Rapport"
		'
		'Email
		'
		Me.Email.AutoSize = True
		Me.Email.Location = New System.Drawing.Point(12, 35)
		Me.Email.Name = "Email"
		Me.Email.Size = New System.Drawing.Size(41, 13)
		Me.Email.TabIndex = 1
		Me.Email.Text = "_E-mail"
		'
		'ReceiveDate
		'
		Me.ReceiveDate.AutoSize = True
		Me.ReceiveDate.Location = New System.Drawing.Point(12, 64)
		Me.ReceiveDate.Name = "ReceiveDate"
		Me.ReceiveDate.Size = New System.Drawing.Size(80, 13)
		Me.ReceiveDate.TabIndex = 2
		Me.ReceiveDate.Text = "_Leveringsdato"
		'
		'RapportText
		'
		Me.RapportText.Enabled = False
		Me.RapportText.Location = New System.Drawing.Point(98, 6)
		Me.RapportText.Name = "RapportText"
		Me.RapportText.Size = New System.Drawing.Size(200, 20)
		Me.RapportText.TabIndex = 3
		'
		'EmailText
		'
		Me.EmailText.Location = New System.Drawing.Point(98, 32)
		Me.EmailText.Name = "EmailText"
		Me.EmailText.Size = New System.Drawing.Size(200, 20)
		Me.EmailText.TabIndex = 4
		'
		'ReceiveRimeCal
		'
		Me.ReceiveRimeCal.Location = New System.Drawing.Point(98, 58)
		Me.ReceiveRimeCal.Name = "ReceiveRimeCal"
		Me.ReceiveRimeCal.Size = New System.Drawing.Size(200, 20)
		Me.ReceiveRimeCal.TabIndex = 5
		'
		'OKBtn
		'
		Me.OKBtn.Location = New System.Drawing.Point(142, 84)
		Me.OKBtn.Name = "OKBtn"
		Me.OKBtn.Size = New System.Drawing.Size(75, 23)
		Me.OKBtn.TabIndex = 6
		Me.OKBtn.Text = "_OK"
		Me.OKBtn.UseVisualStyleBackColor = True
		'
		'CancelBtn
		'
		Me.CancelBtn.Location = New System.Drawing.Point(223, 84)
		Me.CancelBtn.Name = "CancelBtn"
		Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
		Me.CancelBtn.TabIndex = 7
		Me.CancelBtn.Text = "_Annuller"
		Me.CancelBtn.UseVisualStyleBackColor = True
		'
		'frmCreateExcelReport
		'
		Me.ClientSize = New System.Drawing.Size(311, 117)
		Me.Controls.Add(Me.CancelBtn)
		Me.Controls.Add(Me.OKBtn)
		Me.Controls.Add(Me.ReceiveRimeCal)
		Me.Controls.Add(Me.EmailText)
		Me.Controls.Add(Me.RapportText)
		Me.Controls.Add(Me.ReceiveDate)
		Me.Controls.Add(Me.Email)
		Me.Controls.Add(Me.Rapport)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCreateExcelReport"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Bestil rapport"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Rapport As System.Windows.Forms.Label
	Friend WithEvents Email As System.Windows.Forms.Label
	Friend WithEvents ReceiveDate As System.Windows.Forms.Label
	Friend WithEvents RapportText As System.Windows.Forms.TextBox
	Friend WithEvents EmailText As System.Windows.Forms.TextBox
	Friend WithEvents ReceiveRimeCal As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
	Friend WithEvents OKBtn As System.Windows.Forms.Button
	Friend WithEvents CancelBtn As System.Windows.Forms.Button
End Class
