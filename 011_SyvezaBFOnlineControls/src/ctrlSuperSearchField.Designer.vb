<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlSuperSearchField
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
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.panel_Text = New System.Windows.Forms.Panel()
        Me.btnTxtSearch = New System.Windows.Forms.Button()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.panel_Date = New System.Windows.Forms.Panel()
        Me.dt2 = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.dt1 = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.panel_number = New System.Windows.Forms.Panel()
        Me.txtnum2 = New System.Windows.Forms.TextBox()
        Me.txtNum1 = New System.Windows.Forms.TextBox()
        Me.panel_Boolean = New System.Windows.Forms.Panel()
        Me.cboBol = New System.Windows.Forms.ComboBox()
        Me.panel_Text.SuspendLayout()
        Me.panel_Date.SuspendLayout()
        Me.panel_number.SuspendLayout()
        Me.panel_Boolean.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Padding = New System.Windows.Forms.Padding(2)
        Me.lblCaption.Size = New System.Drawing.Size(144, 279)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "_Caption"
        '
        'panel_Text
        '
        Me.panel_Text.Controls.Add(Me.btnTxtSearch)
        Me.panel_Text.Controls.Add(Me.txtText)
        Me.panel_Text.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Text.Location = New System.Drawing.Point(144, 0)
        Me.panel_Text.Name = "panel_Text"
        Me.panel_Text.Size = New System.Drawing.Size(808, 35)
        Me.panel_Text.TabIndex = 1
        Me.panel_Text.Visible = False
        '
        'btnTxtSearch
        '
        Me.btnTxtSearch.Location = New System.Drawing.Point(405, 1)
        Me.btnTxtSearch.Name = "btnTxtSearch"
        Me.btnTxtSearch.Size = New System.Drawing.Size(24, 19)
        Me.btnTxtSearch.TabIndex = 1
        Me.btnTxtSearch.Text = "..."
        Me.btnTxtSearch.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTxtSearch.UseVisualStyleBackColor = True
        Me.btnTxtSearch.Visible = False
        '
        'txtText
        '
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtText.Location = New System.Drawing.Point(0, 0)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(400, 20)
        Me.txtText.TabIndex = 0
        '
        'panel_Date
        '
        Me.panel_Date.Controls.Add(Me.dt2)
        Me.panel_Date.Controls.Add(Me.dt1)
        Me.panel_Date.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Date.Location = New System.Drawing.Point(144, 35)
        Me.panel_Date.Name = "panel_Date"
        Me.panel_Date.Size = New System.Drawing.Size(808, 35)
        Me.panel_Date.TabIndex = 2
        Me.panel_Date.Visible = False
        '
        'dt2
        '
        Me.dt2.Dock = System.Windows.Forms.DockStyle.Left
        Me.dt2.Location = New System.Drawing.Point(200, 0)
        Me.dt2.Name = "dt2"
        Me.dt2.Size = New System.Drawing.Size(200, 20)
        Me.dt2.TabIndex = 1
        '
        'dt1
        '
        Me.dt1.Dock = System.Windows.Forms.DockStyle.Left
        Me.dt1.Location = New System.Drawing.Point(0, 0)
        Me.dt1.Name = "dt1"
        Me.dt1.Size = New System.Drawing.Size(200, 20)
        Me.dt1.TabIndex = 0
        '
        'panel_number
        '
        Me.panel_number.Controls.Add(Me.txtnum2)
        Me.panel_number.Controls.Add(Me.txtNum1)
        Me.panel_number.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_number.Location = New System.Drawing.Point(144, 70)
        Me.panel_number.Name = "panel_number"
        Me.panel_number.Size = New System.Drawing.Size(808, 35)
        Me.panel_number.TabIndex = 3
        Me.panel_number.Visible = False
        '
        'txtnum2
        '
        Me.txtnum2.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtnum2.Location = New System.Drawing.Point(200, 0)
        Me.txtnum2.Name = "txtnum2"
        Me.txtnum2.Size = New System.Drawing.Size(200, 20)
        Me.txtnum2.TabIndex = 2
        '
        'txtNum1
        '
        Me.txtNum1.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtNum1.Location = New System.Drawing.Point(0, 0)
        Me.txtNum1.Name = "txtNum1"
        Me.txtNum1.Size = New System.Drawing.Size(200, 20)
        Me.txtNum1.TabIndex = 1
        '
        'panel_Boolean
        '
        Me.panel_Boolean.Controls.Add(Me.cboBol)
        Me.panel_Boolean.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Boolean.Location = New System.Drawing.Point(144, 105)
        Me.panel_Boolean.Name = "panel_Boolean"
        Me.panel_Boolean.Size = New System.Drawing.Size(808, 35)
        Me.panel_Boolean.TabIndex = 4
        Me.panel_Boolean.Visible = False
        '
        'cboBol
        '
        Me.cboBol.Dock = System.Windows.Forms.DockStyle.Left
        Me.cboBol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBol.FormattingEnabled = True
        Me.cboBol.Items.AddRange(New Object() {"", "Ja", "Nej"})
        Me.cboBol.Location = New System.Drawing.Point(0, 0)
        Me.cboBol.Name = "cboBol"
        Me.cboBol.Size = New System.Drawing.Size(200, 21)
        Me.cboBol.TabIndex = 0
        '
        'ctrlSuperSearchField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.panel_Boolean)
        Me.Controls.Add(Me.panel_number)
        Me.Controls.Add(Me.panel_Date)
        Me.Controls.Add(Me.panel_Text)
        Me.Controls.Add(Me.lblCaption)
        Me.Name = "ctrlSuperSearchField"
        Me.Size = New System.Drawing.Size(952, 279)
        Me.panel_Text.ResumeLayout(False)
        Me.panel_Text.PerformLayout()
        Me.panel_Date.ResumeLayout(False)
        Me.panel_number.ResumeLayout(False)
        Me.panel_number.PerformLayout()
        Me.panel_Boolean.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents panel_Text As System.Windows.Forms.Panel
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents panel_Date As System.Windows.Forms.Panel
    Friend WithEvents dt2 As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents dt1 As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents panel_number As System.Windows.Forms.Panel
    Friend WithEvents txtnum2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNum1 As System.Windows.Forms.TextBox
    Friend WithEvents panel_Boolean As System.Windows.Forms.Panel
    Friend WithEvents cboBol As System.Windows.Forms.ComboBox
    Friend WithEvents btnTxtSearch As System.Windows.Forms.Button

End Class
