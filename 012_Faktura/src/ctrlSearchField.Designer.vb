<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlSearchField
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.oTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.oCbo = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtMoney = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.oChk = New System.Windows.Forms.CheckBox()
        Me.cNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnCreditor = New System.Windows.Forms.Button()
        Me.txtCreditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboCurrency = New System.Windows.Forms.ComboBox()
        Me.btnInterval = New Infragistics.Win.Misc.UltraButton()
        Me.lblInterval = New Infragistics.Win.Misc.UltraLabel()
        Me.cDato = New SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker()
        Me.cboFlow = New Syveza.BFOnline.Controls.ctrlCBOSelectFlow()
        Me.cNum = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cboTemplate = New SyveZa.BFOnline.AccountingTemplate.ctrlCBOAccountingTemplate()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.oTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMoney, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCreditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cDato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(3, 7)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(125, 18)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Text = "Caption"
        '
        'oTxt
        '
        Me.oTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTxt.Location = New System.Drawing.Point(3, 30)
        Me.oTxt.Name = "oTxt"
        Me.oTxt.Size = New System.Drawing.Size(646, 21)
        Me.oTxt.TabIndex = 1
        Me.oTxt.Visible = False
        '
        'oCbo
        '
        Me.oCbo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCbo.FormattingEnabled = True
        Me.oCbo.Location = New System.Drawing.Point(3, 111)
        Me.oCbo.Name = "oCbo"
        Me.oCbo.Size = New System.Drawing.Size(646, 21)
        Me.oCbo.TabIndex = 3
        Me.oCbo.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(624, 2)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(25, 22)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "..."
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.Visible = False
        '
        'txtMoney
        '
        Me.txtMoney.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMoney.Location = New System.Drawing.Point(3, 57)
        Me.txtMoney.Name = "txtMoney"
        Me.txtMoney.Size = New System.Drawing.Size(646, 21)
        Me.txtMoney.TabIndex = 4
        Me.txtMoney.Visible = False
        '
        'oChk
        '
        Me.oChk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oChk.AutoSize = True
        Me.oChk.Location = New System.Drawing.Point(3, 84)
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
        Me.cNote.Location = New System.Drawing.Point(3, 138)
        Me.cNote.Multiline = True
        Me.cNote.Name = "cNote"
        Me.cNote.Size = New System.Drawing.Size(646, 102)
        Me.cNote.TabIndex = 6
        Me.cNote.Visible = False
        '
        'btnCreditor
        '
        Me.btnCreditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreditor.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCreditor.Location = New System.Drawing.Point(623, 29)
        Me.btnCreditor.Name = "btnCreditor"
        Me.btnCreditor.Size = New System.Drawing.Size(26, 22)
        Me.btnCreditor.TabIndex = 8
        Me.btnCreditor.Text = ".."
        Me.btnCreditor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCreditor.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCreditor.UseVisualStyleBackColor = False
        Me.btnCreditor.Visible = False
        '
        'txtCreditor
        '
        Me.txtCreditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCreditor.Location = New System.Drawing.Point(3, 273)
        Me.txtCreditor.Name = "txtCreditor"
        Me.txtCreditor.Size = New System.Drawing.Size(646, 21)
        Me.txtCreditor.TabIndex = 9
        Me.txtCreditor.Visible = False
        '
        'cboCurrency
        '
        Me.cboCurrency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency.FormattingEnabled = True
        Me.cboCurrency.Location = New System.Drawing.Point(3, 300)
        Me.cboCurrency.Name = "cboCurrency"
        Me.cboCurrency.Size = New System.Drawing.Size(646, 21)
        Me.cboCurrency.TabIndex = 10
        Me.cboCurrency.Visible = False
        '
        'btnInterval
        '
        Me.btnInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInterval.Location = New System.Drawing.Point(627, 82)
        Me.btnInterval.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInterval.Name = "btnInterval"
        Me.btnInterval.Size = New System.Drawing.Size(22, 22)
        Me.btnInterval.TabIndex = 13
        Me.btnInterval.Text = "P"
        Me.btnInterval.Visible = False
        '
        'lblInterval
        '
        Me.lblInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Red
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblInterval.Appearance = Appearance1
        Me.lblInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterval.Location = New System.Drawing.Point(112, 19)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(10, 20)
        Me.lblInterval.TabIndex = 14
        Me.lblInterval.Text = "!"
        Me.lblInterval.Visible = False
        '
        'cDato
        '
        Me.cDato.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cDato.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Year
        Me.cDato.CustomFormat = Nothing
        Me.cDato.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.cDato.FormatString = ""
        Me.cDato.HotkeyBuffer = ""
        Me.cDato.Location = New System.Drawing.Point(3, 246)
        Me.cDato.MaskInput = "{LOC}dd/mm/yyyy"
        Me.cDato.MaximumSize = New System.Drawing.Size(2500, 50)
        Me.cDato.Name = "cDato"
        Me.cDato.ShowCheckBox = False
        Me.cDato.ShowTime = False
        Me.cDato.ShowUpDown = False
        Me.cDato.Size = New System.Drawing.Size(646, 21)
        Me.cDato.TabIndex = 7
        Me.cDato.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.cDato.Visible = False
        '
        'cboFlow
        '
        Me.cboFlow.AllowAddNew = False
        Me.cboFlow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFlow.Location = New System.Drawing.Point(3, 327)
        Me.cboFlow.Name = "cboFlow"
        Me.cboFlow.ShowButtons = False
        Me.cboFlow.Size = New System.Drawing.Size(646, 21)
        Me.cboFlow.TabIndex = 11
        Me.cboFlow.Visible = False
        '
        'cNum
        '
        Me.cNum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cNum.Location = New System.Drawing.Point(3, 381)
        Me.cNum.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.cNum.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.cNum.Name = "cNum"
        Me.cNum.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cNum.Size = New System.Drawing.Size(646, 21)
        Me.cNum.TabIndex = 15
        Me.cNum.Visible = False
        '
        'cboTemplate
        '
        Me.cboTemplate.AllowAddNew = True
        Me.cboTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplate.Location = New System.Drawing.Point(3, 354)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.ReadOnly = False
        Me.cboTemplate.ShowButtons = False
        Me.cboTemplate.Size = New System.Drawing.Size(646, 21)
        Me.cboTemplate.TabIndex = 12
        Me.cboTemplate.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblInterval)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCreditor)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cNote)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cNum)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oTxt)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnInterval)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oCbo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboTemplate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboFlow)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtMoney)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboCurrency)
        Me.SplitContainer1.Panel2.Controls.Add(Me.oChk)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cDato)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtCreditor)
        Me.SplitContainer1.Size = New System.Drawing.Size(869, 590)
        Me.SplitContainer1.SplitterDistance = 216
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 16
        Me.SplitContainer1.TabStop = False
        '
        'ctrlSearchField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ctrlSearchField"
        Me.Size = New System.Drawing.Size(869, 590)
        CType(Me.oTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMoney, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCreditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cDato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents oTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents oCbo As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtMoney As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents oChk As System.Windows.Forms.CheckBox
    Friend WithEvents cNote As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cDato As SyveZa.BatchFlow4.Controls.FieldControls.BFCustomDatePicker
    Friend WithEvents btnCreditor As System.Windows.Forms.Button
    Friend WithEvents txtCreditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents cboFlow As Syveza.BFOnline.Controls.ctrlCBOSelectFlow
    Friend WithEvents cboTemplate As SyveZa.BFOnline.AccountingTemplate.ctrlCBOAccountingTemplate
    Friend WithEvents btnInterval As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblInterval As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cNum As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
