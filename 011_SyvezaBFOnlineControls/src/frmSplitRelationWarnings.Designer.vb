<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitRelationWarnings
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
        Me.MissingFieldsLabel = New System.Windows.Forms.Label()
        Me.MissingFieldsText = New System.Windows.Forms.Label()
        Me.OKBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'MissingFieldsLabel
        '
        Me.MissingFieldsLabel.AutoSize = True
        Me.MissingFieldsLabel.Location = New System.Drawing.Point(12, 9)
        Me.MissingFieldsLabel.Name = "MissingFieldsLabel"
        Me.MissingFieldsLabel.Size = New System.Drawing.Size(96, 13)
        Me.MissingFieldsLabel.TabIndex = 0
        Me.MissingFieldsLabel.Text = "_MissingFieldsText"
        '
        'MissingFieldsText
        '
        Me.MissingFieldsText.AutoSize = True
        Me.MissingFieldsText.Location = New System.Drawing.Point(12, 40)
        Me.MissingFieldsText.Name = "MissingFieldsText"
        Me.MissingFieldsText.Size = New System.Drawing.Size(96, 13)
        Me.MissingFieldsText.TabIndex = 1
        Me.MissingFieldsText.Text = "_MissingFieldsText"
        '
        'OKBtn
        '
        Me.OKBtn.Location = New System.Drawing.Point(140, 135)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 2
        Me.OKBtn.Text = "_OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'frmSplitRelationWarnings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(227, 170)
        Me.ControlBox = False
        Me.Controls.Add(Me.OKBtn)
        Me.Controls.Add(Me.MissingFieldsText)
        Me.Controls.Add(Me.MissingFieldsLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSplitRelationWarnings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSplitRelationWarnings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MissingFieldsLabel As System.Windows.Forms.Label
    Friend WithEvents MissingFieldsText As System.Windows.Forms.Label
    Friend WithEvents OKBtn As System.Windows.Forms.Button
End Class
