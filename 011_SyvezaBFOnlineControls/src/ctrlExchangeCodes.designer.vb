<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlExchangeCodes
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.lblFrom = New System.Windows.Forms.ToolStripLabel()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.lw = New System.Windows.Forms.ListView()
        Me.ColCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboCur = New Syveza.BFOnline.Controls.ctrlComboSelectCurrenct()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFrom})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(100, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'lblFrom
        '
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(88, 22)
        Me.lblFrom.Text = "ToolStripLabel1"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(209, 3)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(156, 20)
        Me.txtAmount.TabIndex = 0
        '
        'lw
        '
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColCode, Me.ColValue, Me.ColDesc})
        Me.TableLayoutPanel1.SetColumnSpan(Me.lw, 3)
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.FullRowSelect = True
        Me.lw.GridLines = True
        Me.lw.Location = New System.Drawing.Point(3, 30)
        Me.lw.MultiSelect = False
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(625, 424)
        Me.lw.TabIndex = 3
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'ColCode
        '
        Me.ColCode.Text = "Code"
        Me.ColCode.Width = 100
        '
        'ColValue
        '
        Me.ColValue.Text = "Value"
        Me.ColValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColValue.Width = 200
        '
        'ColDesc
        '
        Me.ColDesc.Text = "Description"
        Me.ColDesc.Width = 200
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lw, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAmount, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboCur, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(631, 457)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'cboCur
        '
        Me.cboCur.AutoSize = True
        Me.cboCur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboCur.Location = New System.Drawing.Point(103, 3)
        Me.cboCur.MinimumSize = New System.Drawing.Size(100, 0)
        Me.cboCur.Name = "cboCur"
        Me.cboCur.SelectedItem = Nothing
        Me.cboCur.Size = New System.Drawing.Size(100, 21)
        Me.cboCur.TabIndex = 1
        '
        'ctrlExchangeCodes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ctrlExchangeCodes"
        Me.Size = New System.Drawing.Size(631, 457)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents lblFrom As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboCur As Syveza.BFOnline.Controls.ctrlComboSelectCurrenct
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents lw As System.Windows.Forms.ListView
    Friend WithEvents ColCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
