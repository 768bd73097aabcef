<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlWebLink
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
    Me.lblName = New System.Windows.Forms.Label()
    Me.txtDescription = New System.Windows.Forms.TextBox()
    Me.lblURL = New System.Windows.Forms.Label()
    Me.txtURL = New System.Windows.Forms.TextBox()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnOpen = New System.Windows.Forms.Button()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblName
    '
    Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblName.AutoSize = True
    Me.lblName.Location = New System.Drawing.Point(3, 6)
    Me.lblName.Name = "lblName"
    Me.lblName.Size = New System.Drawing.Size(44, 13)
    Me.lblName.TabIndex = 0
    Me.lblName.Text = "_Name:"
    '
    'txtDescription
    '
    Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.SetColumnSpan(Me.txtDescription, 4)
    Me.txtDescription.Location = New System.Drawing.Point(63, 3)
    Me.txtDescription.MaxLength = 490
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.Size = New System.Drawing.Size(390, 20)
    Me.txtDescription.TabIndex = 0
    '
    'lblURL
    '
    Me.lblURL.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblURL.AutoSize = True
    Me.lblURL.Location = New System.Drawing.Point(3, 32)
    Me.lblURL.Name = "lblURL"
    Me.lblURL.Size = New System.Drawing.Size(54, 13)
    Me.lblURL.TabIndex = 2
    Me.lblURL.Text = "_Address:"
    '
    'txtURL
    '
    Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtURL.BackColor = System.Drawing.Color.White
    Me.txtURL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TableLayoutPanel1.SetColumnSpan(Me.txtURL, 3)
    Me.txtURL.Location = New System.Drawing.Point(107, 29)
    Me.txtURL.MaxLength = 490
    Me.txtURL.Name = "txtURL"
    Me.txtURL.Size = New System.Drawing.Size(346, 20)
    Me.txtURL.TabIndex = 1
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.AutoSize = True
    Me.btnCancel.Location = New System.Drawing.Point(378, 58)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 23)
    Me.btnCancel.TabIndex = 2
    Me.btnCancel.Text = "_Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.AutoSize = True
    Me.btnOK.Location = New System.Drawing.Point(297, 58)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(75, 23)
    Me.btnOK.TabIndex = 3
    Me.btnOK.Text = "_OK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'btnOpen
    '
    Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOpen.AutoSize = True
    Me.btnOpen.Location = New System.Drawing.Point(216, 58)
    Me.btnOpen.Name = "btnOpen"
    Me.btnOpen.Size = New System.Drawing.Size(75, 23)
    Me.btnOpen.TabIndex = 4
    Me.btnOpen.Text = "_Open"
    Me.btnOpen.UseVisualStyleBackColor = True
    Me.btnOpen.Visible = False
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.ColumnCount = 5
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 3, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.txtURL, 2, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 4, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.btnOpen, 2, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.txtDescription, 1, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.lblURL, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lblName, 0, 0)
    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 3
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(456, 84)
    Me.TableLayoutPanel1.TabIndex = 5
    '
    'Label1
    '
    Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(63, 32)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(38, 13)
    Me.Label1.TabIndex = 6
    Me.Label1.Text = "http://"
    '
    'CtrlWebLink
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Name = "CtrlWebLink"
    Me.Size = New System.Drawing.Size(456, 84)
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.ResumeLayout(False)

End Sub
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents txtDescription As System.Windows.Forms.TextBox
  Friend WithEvents lblURL As System.Windows.Forms.Label
  Friend WithEvents txtURL As System.Windows.Forms.TextBox
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnOpen As System.Windows.Forms.Button
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
