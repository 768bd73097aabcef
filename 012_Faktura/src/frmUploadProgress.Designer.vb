<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUploadProgress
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
        Me.lw = New System.Windows.Forms.ListView
        Me.colFile = New System.Windows.Forms.ColumnHeader
        Me.colResult = New System.Windows.Forms.ColumnHeader
        Me.btnclose = New System.Windows.Forms.Button
        Me.lblfilename = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.pbar = New System.Windows.Forms.ProgressBar
        Me.ChkAutoClose = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lw
        '
        Me.lw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFile, Me.colResult})
        Me.lw.Location = New System.Drawing.Point(8, 8)
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(729, 233)
        Me.lw.TabIndex = 0
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'colFile
        '
        Me.colFile.Text = "_File"
        Me.colFile.Width = 583
        '
        'colResult
        '
        Me.colResult.Text = "_Result"
        Me.colResult.Width = 128
        '
        'btnclose
        '
        Me.btnclose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnclose.Enabled = False
        Me.btnclose.Location = New System.Drawing.Point(662, 276)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 23)
        Me.btnclose.TabIndex = 1
        Me.btnclose.Text = "_Close"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'lblfilename
        '
        Me.lblfilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblfilename.AutoSize = True
        Me.lblfilename.Location = New System.Drawing.Point(5, 276)
        Me.lblfilename.Name = "lblfilename"
        Me.lblfilename.Size = New System.Drawing.Size(0, 13)
        Me.lblfilename.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 306)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(742, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pbar
        '
        Me.pbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbar.Location = New System.Drawing.Point(8, 247)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(729, 23)
        Me.pbar.TabIndex = 7
        '
        'ChkAutoClose
        '
        Me.ChkAutoClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkAutoClose.AutoSize = True
        Me.ChkAutoClose.Location = New System.Drawing.Point(450, 280)
        Me.ChkAutoClose.Name = "ChkAutoClose"
        Me.ChkAutoClose.Size = New System.Drawing.Size(123, 17)
        Me.ChkAutoClose.TabIndex = 8
        Me.ChkAutoClose.Text = "_cClose When done"
        Me.ChkAutoClose.UseVisualStyleBackColor = True
        '
        'frmUploadProgress
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(742, 328)
        Me.Controls.Add(Me.ChkAutoClose)
        Me.Controls.Add(Me.pbar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblfilename)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.lw)
        Me.KeyPreview = True
        Me.Name = "frmUploadProgress"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upload progress"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lw As System.Windows.Forms.ListView
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colResult As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents lblfilename As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pbar As System.Windows.Forms.ProgressBar
    Friend WithEvents ChkAutoClose As System.Windows.Forms.CheckBox
End Class
