<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlField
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
        Me.components = New System.ComponentModel.Container()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.oCbo = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtMoney = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.oChk = New System.Windows.Forms.CheckBox()
        Me.cNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnCreditor = New System.Windows.Forms.Button()
        Me.txtCreditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboCurrency = New System.Windows.Forms.ComboBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.RisikaScore = New System.Windows.Forms.PictureBox()
        Me.oTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.RisikaTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboDocType = New Syveza.BatchFlow4.Controls.FieldControls.CtrlDocumentType()
        Me.cboTemplate = New Syveza.BFOnline.AccountingTemplate.ctrlCBOAccountingTemplate()
        Me.cboFlow = New Syveza.BFOnline.Controls.ctrlCBOSelectFlow()
        Me.cDato = New Syveza.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        CType(Me.txtMoney, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCreditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.RisikaScore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cDato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Location = New System.Drawing.Point(3, 4)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(43, 13)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Text = "Caption"
        '
        'oCbo
        '
        Me.oCbo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCbo.FormattingEnabled = True
        Me.oCbo.Location = New System.Drawing.Point(3, 104)
        Me.oCbo.Name = "oCbo"
        Me.oCbo.Size = New System.Drawing.Size(565, 21)
        Me.oCbo.TabIndex = 3
        Me.oCbo.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(548, -1)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(17, 17)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "..."
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.Visible = False
        '
        'txtMoney
        '
        Me.txtMoney.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMoney.Location = New System.Drawing.Point(3, 58)
        Me.txtMoney.Name = "txtMoney"
        Me.txtMoney.Size = New System.Drawing.Size(565, 21)
        Me.txtMoney.TabIndex = 4
        Me.txtMoney.Visible = False
        '
        'oChk
        '
        Me.oChk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oChk.AutoSize = True
        Me.oChk.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.oChk.FlatAppearance.CheckedBackColor = System.Drawing.Color.OrangeRed
        Me.oChk.Location = New System.Drawing.Point(3, 84)
        Me.oChk.Margin = New System.Windows.Forms.Padding(0)
        Me.oChk.Name = "oChk"
        Me.oChk.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.oChk.Size = New System.Drawing.Size(15, 20)
        Me.oChk.TabIndex = 5
        Me.oChk.UseVisualStyleBackColor = True
        Me.oChk.Visible = False
        '
        'cNote
        '
        Me.cNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cNote.Location = New System.Drawing.Point(3, 131)
        Me.cNote.Multiline = True
        Me.cNote.Name = "cNote"
        Me.cNote.Size = New System.Drawing.Size(565, 102)
        Me.cNote.TabIndex = 6
        Me.cNote.Visible = False
        '
        'btnCreditor
        '
        Me.btnCreditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreditor.Location = New System.Drawing.Point(548, 24)
        Me.btnCreditor.Name = "btnCreditor"
        Me.btnCreditor.Size = New System.Drawing.Size(17, 17)
        Me.btnCreditor.TabIndex = 8
        Me.btnCreditor.Text = "..."
        Me.btnCreditor.UseVisualStyleBackColor = False
        Me.btnCreditor.Visible = False
        '
        'txtCreditor
        '
        Me.txtCreditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCreditor.Location = New System.Drawing.Point(3, 266)
        Me.txtCreditor.Name = "txtCreditor"
        Me.txtCreditor.Size = New System.Drawing.Size(565, 21)
        Me.txtCreditor.TabIndex = 9
        Me.txtCreditor.Visible = False
        '
        'cboCurrency
        '
        Me.cboCurrency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency.FormattingEnabled = True
        Me.cboCurrency.Location = New System.Drawing.Point(3, 291)
        Me.cboCurrency.Name = "cboCurrency"
        Me.cboCurrency.Size = New System.Drawing.Size(565, 21)
        Me.cboCurrency.TabIndex = 10
        Me.cboCurrency.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RisikaScore)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboDocType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCreditor)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oTxt)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboTemplate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oCbo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboFlow)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboCurrency)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtMoney)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oChk)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtCreditor)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cNote)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cDato)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.SplitContainer1.Size = New System.Drawing.Size(795, 659)
        Me.SplitContainer1.SplitterDistance = 221
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'RisikaScore
        '
        Me.RisikaScore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RisikaScore.ErrorImage = My.Resources.Resources.Risika_grey
        Me.RisikaScore.Image = My.Resources.Resources.Risika_grey
        Me.RisikaScore.InitialImage = My.Resources.Resources.Risika_grey
        Me.RisikaScore.Location = New System.Drawing.Point(526, 24)
        Me.RisikaScore.Name = "RisikaScore"
        Me.RisikaScore.Size = New System.Drawing.Size(17, 17)
        Me.RisikaScore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.RisikaScore.TabIndex = 14
        Me.RisikaScore.TabStop = False
        '
        'oTxt
        '
        Me.oTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTxt.Location = New System.Drawing.Point(3, 31)
        Me.oTxt.Name = "oTxt"
        Me.oTxt.Size = New System.Drawing.Size(565, 21)
        Me.oTxt.TabIndex = 1
        Me.oTxt.Visible = False
        '
        'cboDocType
        '
        Me.cboDocType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDocType.Location = New System.Drawing.Point(3, 371)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.ReadOnly = False
        Me.cboDocType.Size = New System.Drawing.Size(565, 20)
        Me.cboDocType.TabIndex = 13
        Me.cboDocType.Value = 0
        Me.cboDocType.Visible = False
        '
        'cboTemplate
        '
        Me.cboTemplate.AllowAddNew = True
        Me.cboTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplate.AutoSize = True
        Me.cboTemplate.Location = New System.Drawing.Point(3, 342)
        Me.cboTemplate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.ReadOnly = False
        Me.cboTemplate.ShowButtons = False
        Me.cboTemplate.Size = New System.Drawing.Size(565, 21)
        Me.cboTemplate.TabIndex = 12
        Me.cboTemplate.Visible = False
        '
        'cboFlow
        '
        Me.cboFlow.AllowAddNew = False
        Me.cboFlow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFlow.Location = New System.Drawing.Point(3, 316)
        Me.cboFlow.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboFlow.Name = "cboFlow"
        Me.cboFlow.ShowButtons = False
        Me.cboFlow.Size = New System.Drawing.Size(565, 21)
        Me.cboFlow.TabIndex = 11
        Me.cboFlow.Visible = False
        '
        'cDato
        '
        Me.cDato.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cDato.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.cDato.CustomFormat = Nothing
        Me.cDato.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.cDato.FormatString = ""
        Me.cDato.HotkeyBuffer = ""
        Me.cDato.Location = New System.Drawing.Point(3, 240)
        Me.cDato.MaskInput = "{LOC}dd/mm/yyyy"
        Me.cDato.MaximumSize = New System.Drawing.Size(2500, 50)
        Me.cDato.Name = "cDato"
        Me.cDato.ShowCheckBox = False
        Me.cDato.ShowTime = False
        Me.cDato.ShowUpDown = False
        Me.cDato.Size = New System.Drawing.Size(565, 21)
        Me.cDato.TabIndex = 7
        Me.cDato.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.cDato.Visible = False
        '
        'ctrlField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ctrlField"
        Me.Size = New System.Drawing.Size(795, 659)
        CType(Me.txtMoney, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCreditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.RisikaScore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cDato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents oCbo As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtMoney As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents oChk As System.Windows.Forms.CheckBox
    Friend WithEvents cNote As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cDato As Syveza.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents btnCreditor As System.Windows.Forms.Button
    Friend WithEvents txtCreditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents cboFlow As Syveza.BFOnline.Controls.ctrlCBOSelectFlow
    Friend WithEvents cboTemplate As Syveza.BFOnline.AccountingTemplate.ctrlCBOAccountingTemplate
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents oTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboDocType As Syveza.BatchFlow4.Controls.FieldControls.CtrlDocumentType
    Friend WithEvents RisikaScore As System.Windows.Forms.PictureBox
    Friend WithEvents RisikaTooltip As System.Windows.Forms.ToolTip
End Class
