<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSplitRelationCreditor
    Inherits System.Windows.Forms.Form

    'Windows Form-Designer benötigt diese Methode.
    'Das Bearbeiten ist mit Hilfe des Windows Form-Designers möglich.  
    'Das Bearbeiten mit dem Code-Editor kann zu Fehlern führen.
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents AddBtn As System.Windows.Forms.Button
    Friend WithEvents SplitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SplitText As System.Windows.Forms.Label
    Friend WithEvents FlowCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FlowText As System.Windows.Forms.Label
    Friend WithEvents UserCombo As System.Windows.Forms.ComboBox
    Friend WithEvents UserText As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.AddBtn = New System.Windows.Forms.Button()
        Me.SplitTextBox = New System.Windows.Forms.TextBox()
        Me.SplitText = New System.Windows.Forms.Label()
        Me.FlowCombo = New System.Windows.Forms.ComboBox()
        Me.FlowText = New System.Windows.Forms.Label()
        Me.UserCombo = New System.Windows.Forms.ComboBox()
        Me.UserText = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(285, 83)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 15
        Me.CancelBtn.Text = "_CANCEL"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'AddBtn
        '
        Me.AddBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddBtn.Location = New System.Drawing.Point(204, 83)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 14
        Me.AddBtn.Text = "_ADD"
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'SplitTextBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitTextBox, 2)
        Me.SplitTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTextBox.Location = New System.Drawing.Point(53, 57)
        Me.SplitTextBox.Name = "SplitTextBox"
        Me.SplitTextBox.Size = New System.Drawing.Size(307, 20)
        Me.SplitTextBox.TabIndex = 13
        '
        'SplitText
        '
        Me.SplitText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SplitText.AutoSize = True
        Me.SplitText.Location = New System.Drawing.Point(3, 60)
        Me.SplitText.Name = "SplitText"
        Me.SplitText.Size = New System.Drawing.Size(44, 13)
        Me.SplitText.TabIndex = 12
        Me.SplitText.Text = "_SplitID"
        Me.SplitText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlowCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowCombo, 2)
        Me.FlowCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlowCombo.FormattingEnabled = True
        Me.FlowCombo.Location = New System.Drawing.Point(53, 30)
        Me.FlowCombo.Name = "FlowCombo"
        Me.FlowCombo.Size = New System.Drawing.Size(307, 21)
        Me.FlowCombo.TabIndex = 11
        '
        'FlowText
        '
        Me.FlowText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowText.AutoSize = True
        Me.FlowText.Location = New System.Drawing.Point(3, 34)
        Me.FlowText.Name = "FlowText"
        Me.FlowText.Size = New System.Drawing.Size(44, 13)
        Me.FlowText.TabIndex = 10
        Me.FlowText.Text = "_FLOW"
        '
        'UserCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.UserCombo, 2)
        Me.UserCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserCombo.FormattingEnabled = True
        Me.UserCombo.Location = New System.Drawing.Point(53, 3)
        Me.UserCombo.Name = "UserCombo"
        Me.UserCombo.Size = New System.Drawing.Size(307, 21)
        Me.UserCombo.TabIndex = 9
        '
        'UserText
        '
        Me.UserText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UserText.AutoSize = True
        Me.UserText.Location = New System.Drawing.Point(3, 7)
        Me.UserText.Name = "UserText"
        Me.UserText.Size = New System.Drawing.Size(35, 13)
        Me.UserText.TabIndex = 8
        Me.UserText.Text = "_User"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.CancelBtn, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitTextBox, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.AddBtn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowCombo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitText, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UserCombo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UserText, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowText, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(363, 122)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'frmAddSplitRelationCreditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(363, 122)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddSplitRelationCreditor"
        Me.Text = "Split"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
