<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListColumnValues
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.searchName = New System.Windows.Forms.RadioButton()
        Me.searchDim = New System.Windows.Forms.RadioButton()
        Me.searchBoth = New System.Windows.Forms.RadioButton()
        Me.ctList = New Syveza.BFOnline.Controls.ctrlCustomListColumnValues()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(485, 315)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(429, 315)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(50, 30)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "_OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'searchName
        '
        Me.searchName.AutoSize = True
        Me.searchName.Location = New System.Drawing.Point(3, 3)
        Me.searchName.Name = "searchName"
        Me.searchName.Size = New System.Drawing.Size(131, 24)
        Me.searchName.TabIndex = 3
        Me.searchName.TabStop = True
        Me.searchName.Text = "Search Name"
        Me.searchName.UseVisualStyleBackColor = True
        '
        'searchDim
        '
        Me.searchDim.AutoSize = True
        Me.searchDim.Location = New System.Drawing.Point(140, 3)
        Me.searchDim.Name = "searchDim"
        Me.searchDim.Size = New System.Drawing.Size(120, 24)
        Me.searchDim.TabIndex = 4
        Me.searchDim.TabStop = True
        Me.searchDim.Text = "Search Disc"
        Me.searchDim.UseVisualStyleBackColor = True
        '
        'searchBoth
        '
        Me.searchBoth.AutoSize = True
        Me.searchBoth.Location = New System.Drawing.Point(266, 3)
        Me.searchBoth.Name = "searchBoth"
        Me.searchBoth.Size = New System.Drawing.Size(123, 24)
        Me.searchBoth.TabIndex = 5
        Me.searchBoth.TabStop = True
        Me.searchBoth.Text = "Search Both"
        Me.searchBoth.UseVisualStyleBackColor = True
        '
        'ctList
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ctList, 5)
        Me.ctList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctList.Location = New System.Drawing.Point(3, 33)
        Me.ctList.Name = "ctList"
        Me.ctList.Size = New System.Drawing.Size(559, 276)
        Me.ctList.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ctList, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.searchBoth, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.searchDim, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.searchName, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(565, 348)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'frmListColumnValues
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(571, 354)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmListColumnValues"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmListColumnValues"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctList As Syveza.BFOnline.Controls.ctrlCustomListColumnValues
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents searchName As System.Windows.Forms.RadioButton
    Friend WithEvents searchDim As System.Windows.Forms.RadioButton
    Friend WithEvents searchBoth As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
