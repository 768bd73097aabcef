<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Split
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KreditorText = New System.Windows.Forms.Label()
        Me.KreditorCombo = New System.Windows.Forms.ComboBox()
        Me.FlowCombo = New System.Windows.Forms.ComboBox()
        Me.FlowText = New System.Windows.Forms.Label()
        Me.SplitText = New System.Windows.Forms.Label()
        Me.SplitTextBox = New System.Windows.Forms.TextBox()
        Me.AddBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KreditorText
        '
        Me.KreditorText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KreditorText.AutoSize = True
        Me.KreditorText.Location = New System.Drawing.Point(3, 7)
        Me.KreditorText.Name = "KreditorText"
        Me.KreditorText.Size = New System.Drawing.Size(49, 13)
        Me.KreditorText.TabIndex = 0
        Me.KreditorText.Text = "_Kreditor"
        '
        'KreditorCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.KreditorCombo, 2)
        Me.KreditorCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KreditorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KreditorCombo.FormattingEnabled = True
        Me.KreditorCombo.Location = New System.Drawing.Point(58, 3)
        Me.KreditorCombo.Name = "KreditorCombo"
        Me.KreditorCombo.Size = New System.Drawing.Size(268, 21)
        Me.KreditorCombo.TabIndex = 1
        '
        'FlowCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowCombo, 2)
        Me.FlowCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlowCombo.FormattingEnabled = True
        Me.FlowCombo.Location = New System.Drawing.Point(58, 30)
        Me.FlowCombo.Name = "FlowCombo"
        Me.FlowCombo.Size = New System.Drawing.Size(268, 21)
        Me.FlowCombo.TabIndex = 3
        '
        'FlowText
        '
        Me.FlowText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowText.AutoSize = True
        Me.FlowText.Location = New System.Drawing.Point(3, 34)
        Me.FlowText.Name = "FlowText"
        Me.FlowText.Size = New System.Drawing.Size(44, 13)
        Me.FlowText.TabIndex = 2
        Me.FlowText.Text = "_FLOW"
        '
        'SplitText
        '
        Me.SplitText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SplitText.AutoSize = True
        Me.SplitText.Location = New System.Drawing.Point(3, 60)
        Me.SplitText.Name = "SplitText"
        Me.SplitText.Size = New System.Drawing.Size(44, 13)
        Me.SplitText.TabIndex = 4
        Me.SplitText.Text = "_SplitID"
        Me.SplitText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SplitTextBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitTextBox, 2)
        Me.SplitTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTextBox.Location = New System.Drawing.Point(58, 57)
        Me.SplitTextBox.Name = "SplitTextBox"
        Me.SplitTextBox.Size = New System.Drawing.Size(268, 20)
        Me.SplitTextBox.TabIndex = 5
        '
        'AddBtn
        '
        Me.AddBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddBtn.AutoSize = True
        Me.AddBtn.Location = New System.Drawing.Point(180, 83)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 6
        Me.AddBtn.Text = "_ADD"
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.AutoSize = True
        Me.CancelBtn.Location = New System.Drawing.Point(261, 83)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(65, 23)
        Me.CancelBtn.TabIndex = 7
        Me.CancelBtn.Text = "_CANCEL"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.AddBtn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitTextBox, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CancelBtn, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowCombo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitText, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.KreditorCombo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KreditorText, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowText, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(329, 116)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'Split
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(329, 116)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Split"
        Me.Text = "Split"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KreditorText As System.Windows.Forms.Label
    Friend WithEvents KreditorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FlowCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FlowText As System.Windows.Forms.Label
    Friend WithEvents SplitText As System.Windows.Forms.Label
    Friend WithEvents SplitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddBtn As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
