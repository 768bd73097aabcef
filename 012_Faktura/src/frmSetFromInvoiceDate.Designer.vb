<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetFromInvoiceDate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetFromInvoiceDate))
        Me.invoiceLoadDate = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.Date_Delimiter_Description = New System.Windows.Forms.Label()
        Me.useInvoiceLoadDate = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.invoiceLoadDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'invoiceLoadDate
        '
        Me.invoiceLoadDate.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.None
        Me.invoiceLoadDate.CustomFormat = Nothing
        Me.invoiceLoadDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.invoiceLoadDate.FormatString = ""
        Me.invoiceLoadDate.HotkeyBuffer = ""
        Me.invoiceLoadDate.Location = New System.Drawing.Point(14, 31)
        Me.invoiceLoadDate.Margin = New System.Windows.Forms.Padding(14, 3, 3, 3)
        Me.invoiceLoadDate.MaskInput = "{LOC}dd/mm/yyyy"
        Me.invoiceLoadDate.MaximumSize = New System.Drawing.Size(2500, 50)
        Me.invoiceLoadDate.Name = "invoiceLoadDate"
        Me.invoiceLoadDate.ShowCheckBox = False
        Me.invoiceLoadDate.ShowTime = False
        Me.invoiceLoadDate.ShowUpDown = False
        Me.invoiceLoadDate.Size = New System.Drawing.Size(200, 21)
        Me.invoiceLoadDate.TabIndex = 0
        Me.invoiceLoadDate.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Date_Delimiter_Description
        '
        Me.Date_Delimiter_Description.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Date_Delimiter_Description, 2)
        Me.Date_Delimiter_Description.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Date_Delimiter_Description.Location = New System.Drawing.Point(3, 0)
        Me.Date_Delimiter_Description.Name = "Date_Delimiter_Description"
        Me.Date_Delimiter_Description.Padding = New System.Windows.Forms.Padding(11, 11, 0, 0)
        Me.Date_Delimiter_Description.Size = New System.Drawing.Size(326, 28)
        Me.Date_Delimiter_Description.TabIndex = 1
        Me.Date_Delimiter_Description.Text = "Label1"
        Me.Date_Delimiter_Description.UseCompatibleTextRendering = True
        '
        'useInvoiceLoadDate
        '
        Me.useInvoiceLoadDate.AutoSize = True
        Me.useInvoiceLoadDate.Location = New System.Drawing.Point(3, 58)
        Me.useInvoiceLoadDate.Name = "useInvoiceLoadDate"
        Me.useInvoiceLoadDate.Padding = New System.Windows.Forms.Padding(11, 0, 0, 0)
        Me.useInvoiceLoadDate.Size = New System.Drawing.Size(92, 17)
        Me.useInvoiceLoadDate.TabIndex = 2
        Me.useInvoiceLoadDate.Text = "CheckBox1"
        Me.useInvoiceLoadDate.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSize = True
        Me.Button1.Location = New System.Drawing.Point(173, 101)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoSize = True
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(254, 101)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Date_Delimiter_Description, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.useInvoiceLoadDate, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.invoiceLoadDate, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(332, 127)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'frmSetFromInvoiceDate
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(332, 127)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetFromInvoiceDate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSetFromInvoiceDate"
        CType(Me.invoiceLoadDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents invoiceLoadDate As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents Date_Delimiter_Description As System.Windows.Forms.Label
    Friend WithEvents useInvoiceLoadDate As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
