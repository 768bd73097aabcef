<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlCreditor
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
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id", 0)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisplayName", 1)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Code")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Country")
        Me.GrpCreditor = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.IsSplitCheckBox = New System.Windows.Forms.CheckBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtPay = New System.Windows.Forms.TextBox()
        Me.lblCredNo = New System.Windows.Forms.Label()
        Me.txtWebSite = New System.Windows.Forms.TextBox()
        Me.lblWebsite = New System.Windows.Forms.Label()
        Me.txtCVR = New System.Windows.Forms.TextBox()
        Me.lblPayment = New System.Windows.Forms.Label()
        Me.lblCVR = New System.Windows.Forms.Label()
        Me.txtNo = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.grpAddress = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.lblAddr1 = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblAddr2 = New System.Windows.Forms.Label()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.txtAdr2 = New System.Windows.Forms.TextBox()
        Me.txtAdr1 = New System.Windows.Forms.TextBox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.lblCountryCode = New System.Windows.Forms.Label()
        Me.cboCountryCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpContact = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblConName = New System.Windows.Forms.Label()
        Me.lblConEmail = New System.Windows.Forms.Label()
        Me.lblConPhone = New System.Windows.Forms.Label()
        Me.txtConPhone = New System.Windows.Forms.TextBox()
        Me.txtConName = New System.Windows.Forms.TextBox()
        Me.txtConEmail = New System.Windows.Forms.TextBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.lblDefUser = New System.Windows.Forms.Label()
        Me.MyTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.CboCur = New Syveza.BFOnline.Controls.ctrlComboSelectCurrenct()
        Me.cboUser = New Syveza.BFOnline.Controls.ctrlCBOSelectUser()
        Me.TabInvoices = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.ctDocument = New Syveza.BFOnline.Controls.ctrldocument()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFlow = New System.Windows.Forms.Label()
        Me.txtOcrString = New System.Windows.Forms.TextBox()
        Me.lblFlowMail = New System.Windows.Forms.Label()
        Me.txtDefaultAccount = New System.Windows.Forms.TextBox()
        Me.lblOcrString = New System.Windows.Forms.Label()
        Me.lblDefaultAccount = New System.Windows.Forms.Label()
        Me.txtInvoiceEmail = New System.Windows.Forms.TextBox()
        Me.CboFlow = New Syveza.BFOnline.Controls.ctrlCBOSelectFlow()
        Me.btnViewFlow = New System.Windows.Forms.Button()
        Me.TabCustom = New System.Windows.Forms.TabPage()
        Me.customFields = New SyveZa.BatchFlow4.Controls.VendorCustomFields.CtrlVendorCustomFields()
        Me.TabSplit = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.DeleteSplitBtn = New System.Windows.Forms.Button()
        Me.SplitList_Kreditor = New System.Windows.Forms.ListView()
        Me.BrugerCol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FlowCol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitIdCol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Split_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblInterCompanyAccountDesc = New System.Windows.Forms.Label()
        Me.cboInterCompanyAccount = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.AddSplitBtn = New System.Windows.Forms.Button()
        Me.lblInterCompanyAccount = New System.Windows.Forms.Label()
        Me.TabPayment = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSWIFT_BIC = New System.Windows.Forms.Label()
        Me.lblAccountNumber = New System.Windows.Forms.Label()
        Me.txtSWIFT_BIC = New System.Windows.Forms.TextBox()
        Me.txtAccountNumber = New System.Windows.Forms.TextBox()
        Me.lblSwiftDescription = New System.Windows.Forms.Label()
        Me.lblAccountNumberDescription = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.cboNextApprover = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.GrpCreditor.SuspendLayout
        Me.TableLayoutPanel5.SuspendLayout
        Me.grpAddress.SuspendLayout
        Me.TableLayoutPanel6.SuspendLayout
        CType(Me.cboCountryCode,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpContact.SuspendLayout
        Me.TableLayoutPanel7.SuspendLayout
        Me.MyTab.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.TableLayoutPanel9.SuspendLayout
        Me.TableLayoutPanel8.SuspendLayout
        Me.TabInvoices.SuspendLayout
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        CType(Me.dg,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabPage2.SuspendLayout
        Me.TableLayoutPanel3.SuspendLayout
        Me.TabCustom.SuspendLayout
        Me.TabSplit.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        CType(Me.cboInterCompanyAccount,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabPayment.SuspendLayout
        Me.TableLayoutPanel10.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        CType(Me.cboNextApprover,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.UltraDataSource1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GrpCreditor
        '
        Me.GrpCreditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        ' Not AutoSize (nor the address and contact groups): Mono grows an AutoSize group box around its docked table.
        Me.GrpCreditor.AutoSize = false
        Me.GrpCreditor.Controls.Add(Me.TableLayoutPanel5)
        Me.GrpCreditor.Location = New System.Drawing.Point(3, 3)
        Me.GrpCreditor.Name = "GrpCreditor"
        Me.GrpCreditor.Size = New System.Drawing.Size(869, 123)
        Me.GrpCreditor.TabIndex = 0
        Me.GrpCreditor.TabStop = false
        Me.GrpCreditor.Text = "_Creditor"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = true
        Me.TableLayoutPanel5.ColumnCount = 4
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel5.Controls.Add(Me.txtPhone, 3, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.IsSplitCheckBox, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lblPhone, 2, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtPay, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.lblCredNo, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.txtWebSite, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.lblWebsite, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.txtCVR, 3, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblPayment, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.lblCVR, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.txtNo, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 4
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(863, 104)
        Me.TableLayoutPanel5.TabIndex = 10
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPhone.Location = New System.Drawing.Point(518, 81)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(342, 20)
        Me.txtPhone.TabIndex = 5
        '
        'IsSplitCheckBox
        '
        Me.IsSplitCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IsSplitCheckBox.AutoSize = true
        Me.IsSplitCheckBox.Location = New System.Drawing.Point(518, 4)
        Me.IsSplitCheckBox.Name = "IsSplitCheckBox"
        Me.IsSplitCheckBox.Size = New System.Drawing.Size(80, 17)
        Me.IsSplitCheckBox.TabIndex = 13
        Me.IsSplitCheckBox.Text = "Bruger Split"
        Me.IsSplitCheckBox.UseVisualStyleBackColor = true
        '
        'lblPhone
        '
        Me.lblPhone.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPhone.AutoSize = true
        Me.lblPhone.Location = New System.Drawing.Point(455, 84)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(44, 13)
        Me.lblPhone.TabIndex = 10
        Me.lblPhone.Text = "_Phone"
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblName.AutoSize = true
        Me.lblName.Location = New System.Drawing.Point(3, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 13)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "_Name"
        '
        'txtPay
        '
        Me.txtPay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPay.Location = New System.Drawing.Point(103, 81)
        Me.txtPay.Name = "txtPay"
        Me.txtPay.Size = New System.Drawing.Size(346, 20)
        Me.txtPay.TabIndex = 4
        '
        'lblCredNo
        '
        Me.lblCredNo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCredNo.AutoSize = true
        Me.lblCredNo.Location = New System.Drawing.Point(3, 32)
        Me.lblCredNo.Name = "lblCredNo"
        Me.lblCredNo.Size = New System.Drawing.Size(49, 13)
        Me.lblCredNo.TabIndex = 0
        Me.lblCredNo.Text = "_CredNo"
        '
        'txtWebSite
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.txtWebSite, 3)
        Me.txtWebSite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWebSite.Location = New System.Drawing.Point(103, 55)
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(757, 20)
        Me.txtWebSite.TabIndex = 3
        '
        'lblWebsite
        '
        Me.lblWebsite.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblWebsite.AutoSize = true
        Me.lblWebsite.Location = New System.Drawing.Point(3, 58)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(52, 13)
        Me.lblWebsite.TabIndex = 7
        Me.lblWebsite.Text = "_Website"
        '
        'txtCVR
        '
        Me.txtCVR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCVR.Location = New System.Drawing.Point(518, 29)
        Me.txtCVR.Name = "txtCVR"
        Me.txtCVR.Size = New System.Drawing.Size(342, 20)
        Me.txtCVR.TabIndex = 2
        '
        'lblPayment
        '
        Me.lblPayment.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPayment.AutoSize = true
        Me.lblPayment.Location = New System.Drawing.Point(3, 84)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(55, 13)
        Me.lblPayment.TabIndex = 8
        Me.lblPayment.Text = "_PayDays"
        '
        'lblCVR
        '
        Me.lblCVR.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCVR.AutoSize = true
        Me.lblCVR.Location = New System.Drawing.Point(455, 32)
        Me.lblCVR.Name = "lblCVR"
        Me.lblCVR.Size = New System.Drawing.Size(57, 13)
        Me.lblCVR.TabIndex = 2
        Me.lblCVR.Text = "_CredCVR"
        '
        'txtNo
        '
        Me.txtNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNo.Location = New System.Drawing.Point(103, 29)
        Me.txtNo.Name = "txtNo"
        Me.txtNo.Size = New System.Drawing.Size(346, 20)
        Me.txtNo.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(103, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(346, 20)
        Me.txtName.TabIndex = 0
        '
        'grpAddress
        '
        Me.grpAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpAddress.AutoSize = false
        Me.grpAddress.Controls.Add(Me.TableLayoutPanel6)
        Me.grpAddress.Location = New System.Drawing.Point(3, 132)
        Me.grpAddress.Name = "grpAddress"
        Me.grpAddress.Size = New System.Drawing.Size(869, 125)
        Me.grpAddress.TabIndex = 1
        Me.grpAddress.TabStop = false
        Me.grpAddress.Text = "_Address"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = true
        Me.TableLayoutPanel6.ColumnCount = 4
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel6.Controls.Add(Me.txtCity, 3, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblAddr1, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblCity, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblAddr2, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.txtZip, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblZip, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.txtAdr2, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.txtAdr1, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblCountry, 2, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.txtCountry, 3, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.lblCountryCode, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.cboCountryCode, 1, 3)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 4
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(863, 106)
        Me.TableLayoutPanel6.TabIndex = 10
        '
        'txtCity
        '
        Me.txtCity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCity.Location = New System.Drawing.Point(277, 55)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(583, 20)
        Me.txtCity.TabIndex = 9
        '
        'lblAddr1
        '
        Me.lblAddr1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAddr1.AutoSize = true
        Me.lblAddr1.Location = New System.Drawing.Point(3, 6)
        Me.lblAddr1.Name = "lblAddr1"
        Me.lblAddr1.Size = New System.Drawing.Size(57, 13)
        Me.lblAddr1.TabIndex = 6
        Me.lblAddr1.Text = "_Address1"
        '
        'lblCity
        '
        Me.lblCity.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCity.AutoSize = true
        Me.lblCity.Location = New System.Drawing.Point(222, 58)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(30, 13)
        Me.lblCity.TabIndex = 11
        Me.lblCity.Text = "_City"
        '
        'lblAddr2
        '
        Me.lblAddr2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAddr2.AutoSize = true
        Me.lblAddr2.Location = New System.Drawing.Point(3, 32)
        Me.lblAddr2.Name = "lblAddr2"
        Me.lblAddr2.Size = New System.Drawing.Size(57, 13)
        Me.lblAddr2.TabIndex = 8
        Me.lblAddr2.Text = "_Address2"
        '
        'txtZip
        '
        Me.txtZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZip.Location = New System.Drawing.Point(103, 55)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(113, 20)
        Me.txtZip.TabIndex = 8
        '
        'lblZip
        '
        Me.lblZip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblZip.AutoSize = true
        Me.lblZip.Location = New System.Drawing.Point(3, 58)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(28, 13)
        Me.lblZip.TabIndex = 9
        Me.lblZip.Text = "_Zip"
        '
        'txtAdr2
        '
        Me.TableLayoutPanel6.SetColumnSpan(Me.txtAdr2, 3)
        Me.txtAdr2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAdr2.Location = New System.Drawing.Point(103, 29)
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(757, 20)
        Me.txtAdr2.TabIndex = 7
        '
        'txtAdr1
        '
        Me.TableLayoutPanel6.SetColumnSpan(Me.txtAdr1, 3)
        Me.txtAdr1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAdr1.Location = New System.Drawing.Point(103, 3)
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(757, 20)
        Me.txtAdr1.TabIndex = 6
        '
        'lblCountry
        '
        Me.lblCountry.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCountry.AutoSize = true
        Me.lblCountry.Location = New System.Drawing.Point(222, 85)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(49, 13)
        Me.lblCountry.TabIndex = 13
        Me.lblCountry.Text = "_Country"
        '
        'txtCountry
        '
        Me.txtCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCountry.Location = New System.Drawing.Point(277, 81)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(583, 20)
        Me.txtCountry.TabIndex = 11
        '
        'lblCountryCode
        '
        Me.lblCountryCode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCountryCode.AutoSize = true
        Me.lblCountryCode.Location = New System.Drawing.Point(3, 85)
        Me.lblCountryCode.Name = "lblCountryCode"
        Me.lblCountryCode.Size = New System.Drawing.Size(74, 13)
        Me.lblCountryCode.TabIndex = 14
        Me.lblCountryCode.Text = "_CountryCode"
        '
        'cboCountryCode
        '
        Me.cboCountryCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCountryCode.DisplayLayout.Appearance = Appearance61
        Me.cboCountryCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCountryCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCountryCode.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCountryCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.cboCountryCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCountryCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.cboCountryCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCountryCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCountryCode.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCountryCode.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.cboCountryCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCountryCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.cboCountryCode.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCountryCode.DisplayLayout.Override.CellAppearance = Appearance1
        Me.cboCountryCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCountryCode.DisplayLayout.Override.CellPadding = 0
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCountryCode.DisplayLayout.Override.GroupByRowAppearance = Appearance2
        Appearance3.TextHAlignAsString = "Left"
        Me.cboCountryCode.DisplayLayout.Override.HeaderAppearance = Appearance3
        Me.cboCountryCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCountryCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Me.cboCountryCode.DisplayLayout.Override.RowAppearance = Appearance4
        Me.cboCountryCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCountryCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
        Me.cboCountryCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCountryCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCountryCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCountryCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboCountryCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboCountryCode.Location = New System.Drawing.Point(103, 81)
        Me.cboCountryCode.Name = "cboCountryCode"
        Me.cboCountryCode.Size = New System.Drawing.Size(113, 22)
        Me.cboCountryCode.TabIndex = 10
        '
        'grpContact
        '
        Me.grpContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpContact.AutoSize = false
        Me.grpContact.Controls.Add(Me.TableLayoutPanel7)
        Me.grpContact.Location = New System.Drawing.Point(3, 263)
        Me.grpContact.Name = "grpContact"
        Me.grpContact.Size = New System.Drawing.Size(869, 71)
        Me.grpContact.TabIndex = 3
        Me.grpContact.TabStop = false
        Me.grpContact.Text = "_Contact"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.AutoSize = true
        Me.TableLayoutPanel7.ColumnCount = 4
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel7.Controls.Add(Me.lblConName, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.lblConEmail, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.lblConPhone, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.txtConPhone, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.txtConName, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.txtConEmail, 3, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(863, 52)
        Me.TableLayoutPanel7.TabIndex = 10
        '
        'lblConName
        '
        Me.lblConName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblConName.AutoSize = true
        Me.lblConName.Location = New System.Drawing.Point(3, 6)
        Me.lblConName.Name = "lblConName"
        Me.lblConName.Size = New System.Drawing.Size(41, 13)
        Me.lblConName.TabIndex = 8
        Me.lblConName.Text = "_Name"
        '
        'lblConEmail
        '
        Me.lblConEmail.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblConEmail.AutoSize = true
        Me.lblConEmail.Location = New System.Drawing.Point(221, 32)
        Me.lblConEmail.Name = "lblConEmail"
        Me.lblConEmail.Size = New System.Drawing.Size(38, 13)
        Me.lblConEmail.TabIndex = 13
        Me.lblConEmail.Text = "_Email"
        '
        'lblConPhone
        '
        Me.lblConPhone.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblConPhone.AutoSize = true
        Me.lblConPhone.Location = New System.Drawing.Point(3, 32)
        Me.lblConPhone.Name = "lblConPhone"
        Me.lblConPhone.Size = New System.Drawing.Size(44, 13)
        Me.lblConPhone.TabIndex = 11
        Me.lblConPhone.Text = "_Phone"
        '
        'txtConPhone
        '
        Me.txtConPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConPhone.Location = New System.Drawing.Point(103, 29)
        Me.txtConPhone.Name = "txtConPhone"
        Me.txtConPhone.Size = New System.Drawing.Size(112, 20)
        Me.txtConPhone.TabIndex = 13
        '
        'txtConName
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.txtConName, 3)
        Me.txtConName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConName.Location = New System.Drawing.Point(103, 3)
        Me.txtConName.Name = "txtConName"
        Me.txtConName.Size = New System.Drawing.Size(757, 20)
        Me.txtConName.TabIndex = 12
        '
        'txtConEmail
        '
        Me.txtConEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConEmail.Location = New System.Drawing.Point(265, 29)
        Me.txtConEmail.Name = "txtConEmail"
        Me.txtConEmail.Size = New System.Drawing.Size(595, 20)
        Me.txtConEmail.TabIndex = 14
        '
        'txtNote
        '
        Me.txtNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNote.Location = New System.Drawing.Point(3, 373)
        Me.txtNote.Multiline = true
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(869, 283)
        Me.txtNote.TabIndex = 4
        '
        'lblCurrency
        '
        Me.lblCurrency.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCurrency.AutoSize = true
        Me.lblCurrency.Location = New System.Drawing.Point(3, 7)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(55, 13)
        Me.lblCurrency.TabIndex = 6
        Me.lblCurrency.Text = "_Currency"
        '
        'lblDefUser
        '
        Me.lblDefUser.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDefUser.AutoSize = true
        Me.lblDefUser.Location = New System.Drawing.Point(246, 7)
        Me.lblDefUser.Name = "lblDefUser"
        Me.lblDefUser.Size = New System.Drawing.Size(35, 13)
        Me.lblDefUser.TabIndex = 8
        Me.lblDefUser.Text = "_User"
        '
        'MyTab
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.MyTab, 2)
        Me.MyTab.Controls.Add(Me.TabPage1)
        Me.MyTab.Controls.Add(Me.TabInvoices)
        Me.MyTab.Controls.Add(Me.TabPage2)
        Me.MyTab.Controls.Add(Me.TabCustom)
        Me.MyTab.Controls.Add(Me.TabSplit)
        Me.MyTab.Controls.Add(Me.TabPayment)
        Me.MyTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyTab.Location = New System.Drawing.Point(3, 3)
        Me.MyTab.Name = "MyTab"
        Me.MyTab.SelectedIndex = 0
        Me.MyTab.Size = New System.Drawing.Size(889, 691)
        Me.MyTab.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel9)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(881, 665)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "_Kreditor"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 1
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel9.Controls.Add(Me.GrpCreditor, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.TableLayoutPanel8, 0, 3)
        Me.TableLayoutPanel9.Controls.Add(Me.grpAddress, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.grpContact, 0, 2)
        Me.TableLayoutPanel9.Controls.Add(Me.txtNote, 0, 4)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 5
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(875, 659)
        Me.TableLayoutPanel9.TabIndex = 11
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel8.AutoSize = true
        Me.TableLayoutPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel8.ColumnCount = 4
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel8.Controls.Add(Me.lblCurrency, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.CboCur, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.lblDefUser, 2, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.cboUser, 3, 0)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(6, 340)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(866, 27)
        Me.TableLayoutPanel8.TabIndex = 10
        '
        'CboCur
        '
        Me.CboCur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CboCur.AutoSize = true
        Me.CboCur.Location = New System.Drawing.Point(103, 3)
        Me.CboCur.Name = "CboCur"
        Me.CboCur.SelectedItem = Nothing
        Me.CboCur.Size = New System.Drawing.Size(137, 21)
        Me.CboCur.TabIndex = 15
        '
        'cboUser
        '
        Me.cboUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboUser.AutoSize = true
        Me.cboUser.Location = New System.Drawing.Point(287, 3)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(576, 21)
        Me.cboUser.TabIndex = 15
        '
        'TabInvoices
        '
        Me.TabInvoices.Controls.Add(Me.SplitContainer1)
        Me.TabInvoices.Location = New System.Drawing.Point(4, 22)
        Me.TabInvoices.Name = "TabInvoices"
        Me.TabInvoices.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInvoices.Size = New System.Drawing.Size(881, 665)
        Me.TabInvoices.TabIndex = 2
        Me.TabInvoices.Text = "_Invoices"
        Me.TabInvoices.UseVisualStyleBackColor = true
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dg)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctDocument)
        Me.SplitContainer1.Size = New System.Drawing.Size(875, 659)
        Me.SplitContainer1.SplitterDistance = 217
        Me.SplitContainer1.TabIndex = 1
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = false
        Me.dg.AllowUserToDeleteRows = false
        Me.dg.AllowUserToOrderColumns = true
        Me.dg.AllowUserToResizeRows = false
        Me.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.MultiSelect = false
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = true
        Me.dg.RowHeadersVisible = false
        Me.dg.RowHeadersWidth = 62
        Me.dg.RowTemplate.Height = 18
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Size = New System.Drawing.Size(875, 217)
        Me.dg.TabIndex = 0
        '
        'ctDocument
        '
        Me.ctDocument.AutoSize = true
        Me.ctDocument.BackColor = System.Drawing.SystemColors.Window
        Me.ctDocument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctDocument.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal
        Me.ctDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctDocument.Location = New System.Drawing.Point(0, 0)
        Me.ctDocument.Name = "ctDocument"
        Me.ctDocument.Size = New System.Drawing.Size(875, 438)
        Me.ctDocument.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPage2.Controls.Add(Me.btnViewFlow)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(881, 665)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "_Flow"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblFlow, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtOcrString, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblFlowMail, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.txtDefaultAccount, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblOcrString, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblDefaultAccount, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtInvoiceEmail, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.CboFlow, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.TableLayoutPanel3.RowCount = 5
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(875, 659)
        Me.TableLayoutPanel3.TabIndex = 9
        '
        'lblFlow
        '
        Me.lblFlow.AutoSize = true
        Me.lblFlow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFlow.Location = New System.Drawing.Point(3, 10)
        Me.lblFlow.Name = "lblFlow"
        Me.lblFlow.Size = New System.Drawing.Size(94, 27)
        Me.lblFlow.TabIndex = 1
        Me.lblFlow.Text = "_Flow"
        '
        'txtOcrString
        '
        Me.txtOcrString.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtOcrString.Location = New System.Drawing.Point(103, 92)
        Me.txtOcrString.Name = "txtOcrString"
        Me.txtOcrString.Size = New System.Drawing.Size(433, 20)
        Me.txtOcrString.TabIndex = 8
        '
        'lblFlowMail
        '
        Me.lblFlowMail.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFlowMail.AutoSize = true
        Me.lblFlowMail.Location = New System.Drawing.Point(3, 43)
        Me.lblFlowMail.Name = "lblFlowMail"
        Me.lblFlowMail.Size = New System.Drawing.Size(38, 13)
        Me.lblFlowMail.TabIndex = 2
        Me.lblFlowMail.Text = "_Email"
        '
        'txtDefaultAccount
        '
        Me.txtDefaultAccount.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDefaultAccount.Location = New System.Drawing.Point(103, 66)
        Me.txtDefaultAccount.Name = "txtDefaultAccount"
        Me.txtDefaultAccount.Size = New System.Drawing.Size(433, 20)
        Me.txtDefaultAccount.TabIndex = 6
        '
        'lblOcrString
        '
        Me.lblOcrString.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOcrString.AutoSize = true
        Me.lblOcrString.Location = New System.Drawing.Point(3, 95)
        Me.lblOcrString.Name = "lblOcrString"
        Me.lblOcrString.Size = New System.Drawing.Size(63, 13)
        Me.lblOcrString.TabIndex = 7
        Me.lblOcrString.Text = "_OCRString"
        '
        'lblDefaultAccount
        '
        Me.lblDefaultAccount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDefaultAccount.AutoSize = true
        Me.lblDefaultAccount.Location = New System.Drawing.Point(3, 69)
        Me.lblDefaultAccount.Name = "lblDefaultAccount"
        Me.lblDefaultAccount.Size = New System.Drawing.Size(47, 13)
        Me.lblDefaultAccount.TabIndex = 5
        Me.lblDefaultAccount.Text = "Account"
        '
        'txtInvoiceEmail
        '
        Me.txtInvoiceEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInvoiceEmail.Location = New System.Drawing.Point(103, 40)
        Me.txtInvoiceEmail.Name = "txtInvoiceEmail"
        Me.txtInvoiceEmail.Size = New System.Drawing.Size(433, 20)
        Me.txtInvoiceEmail.TabIndex = 3
        '
        'CboFlow
        '
        Me.CboFlow.AllowAddNew = false
        Me.CboFlow.AutoSize = true
        Me.CboFlow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboFlow.Location = New System.Drawing.Point(103, 13)
        Me.CboFlow.Name = "CboFlow"
        Me.CboFlow.ShowButtons = false
        Me.CboFlow.Size = New System.Drawing.Size(433, 21)
        Me.CboFlow.TabIndex = 0
        '
        'btnViewFlow
        '
        Me.btnViewFlow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnViewFlow.Location = New System.Drawing.Point(1280, 17)
        Me.btnViewFlow.Name = "btnViewFlow"
        Me.btnViewFlow.Size = New System.Drawing.Size(75, 23)
        Me.btnViewFlow.TabIndex = 4
        Me.btnViewFlow.Text = "Flow"
        Me.btnViewFlow.UseVisualStyleBackColor = true
        '
        'TabCustom
        '
        Me.TabCustom.BackColor = System.Drawing.Color.White
        Me.TabCustom.Controls.Add(Me.customFields)
        Me.TabCustom.Location = New System.Drawing.Point(4, 22)
        Me.TabCustom.Name = "TabCustom"
        Me.TabCustom.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCustom.Size = New System.Drawing.Size(881, 665)
        Me.TabCustom.TabIndex = 3
        Me.TabCustom.Text = "_CustomFields"
        '
        'customFields
        '
        Me.customFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.customFields.Location = New System.Drawing.Point(3, 3)
        Me.customFields.Name = "customFields"
        Me.customFields.Size = New System.Drawing.Size(875, 659)
        Me.customFields.TabIndex = 0
        Me.customFields.VendorNo = ""
        '
        'TabSplit
        '
        Me.TabSplit.Controls.Add(Me.TableLayoutPanel2)
        Me.TabSplit.Location = New System.Drawing.Point(4, 22)
        Me.TabSplit.Name = "TabSplit"
        Me.TabSplit.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSplit.Size = New System.Drawing.Size(881, 665)
        Me.TabSplit.TabIndex = 4
        Me.TabSplit.Text = "Split"
        Me.TabSplit.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.17143!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.34286!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.74286!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.97143!))
        Me.TableLayoutPanel2.Controls.Add(Me.DeleteSplitBtn, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.SplitList_Kreditor, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblInterCompanyAccountDesc, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cboInterCompanyAccount, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AddSplitBtn, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblInterCompanyAccount, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.105105!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 89.63964!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.405406!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(875, 659)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'DeleteSplitBtn
        '
        Me.DeleteSplitBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DeleteSplitBtn.Location = New System.Drawing.Point(752, 625)
        Me.DeleteSplitBtn.Name = "DeleteSplitBtn"
        Me.DeleteSplitBtn.Size = New System.Drawing.Size(120, 23)
        Me.DeleteSplitBtn.TabIndex = 3
        Me.DeleteSplitBtn.Text = "_DELETE"
        Me.DeleteSplitBtn.UseVisualStyleBackColor = true
        '
        'SplitList_Kreditor
        '
        Me.SplitList_Kreditor.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.BrugerCol, Me.FlowCol, Me.SplitIdCol, Me.Split_ID})
        Me.TableLayoutPanel2.SetColumnSpan(Me.SplitList_Kreditor, 4)
        Me.SplitList_Kreditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitList_Kreditor.FullRowSelect = true
        Me.SplitList_Kreditor.GridLines = true
        Me.SplitList_Kreditor.HideSelection = false
        Me.SplitList_Kreditor.Location = New System.Drawing.Point(3, 36)
        Me.SplitList_Kreditor.Name = "SplitList_Kreditor"
        Me.SplitList_Kreditor.Size = New System.Drawing.Size(869, 583)
        Me.SplitList_Kreditor.TabIndex = 1
        Me.SplitList_Kreditor.UseCompatibleStateImageBehavior = false
        Me.SplitList_Kreditor.View = System.Windows.Forms.View.Details
        '
        'BrugerCol
        '
        Me.BrugerCol.Text = "Bruger"
        Me.BrugerCol.Width = 200
        '
        'FlowCol
        '
        Me.FlowCol.Text = "Flow"
        Me.FlowCol.Width = 244
        '
        'SplitIdCol
        '
        Me.SplitIdCol.Text = "SplitId"
        Me.SplitIdCol.Width = 277
        '
        'Split_ID
        '
        Me.Split_ID.Width = 0
        '
        'lblInterCompanyAccountDesc
        '
        Me.lblInterCompanyAccountDesc.AutoSize = true
        Me.lblInterCompanyAccountDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInterCompanyAccountDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblInterCompanyAccountDesc.Location = New System.Drawing.Point(373, 3)
        Me.lblInterCompanyAccountDesc.Margin = New System.Windows.Forms.Padding(3)
        Me.lblInterCompanyAccountDesc.Name = "lblInterCompanyAccountDesc"
        Me.lblInterCompanyAccountDesc.Size = New System.Drawing.Size(367, 27)
        Me.lblInterCompanyAccountDesc.TabIndex = 34
        Me.lblInterCompanyAccountDesc.Text = "_Mellemregningskonto til bogføring af kreditorposteringer fra splitfaktura"
        Me.lblInterCompanyAccountDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInterCompanyAccount
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboInterCompanyAccount.DisplayLayout.Appearance = Appearance6
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.cboInterCompanyAccount.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cboInterCompanyAccount.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboInterCompanyAccount.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboInterCompanyAccount.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboInterCompanyAccount.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.cboInterCompanyAccount.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboInterCompanyAccount.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.cboInterCompanyAccount.DisplayLayout.MaxColScrollRegions = 1
        Me.cboInterCompanyAccount.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboInterCompanyAccount.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboInterCompanyAccount.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.cboInterCompanyAccount.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboInterCompanyAccount.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.cboInterCompanyAccount.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboInterCompanyAccount.DisplayLayout.Override.CellAppearance = Appearance15
        Me.cboInterCompanyAccount.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboInterCompanyAccount.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cboInterCompanyAccount.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.cboInterCompanyAccount.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.cboInterCompanyAccount.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboInterCompanyAccount.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.cboInterCompanyAccount.DisplayLayout.Override.RowAppearance = Appearance18
        Me.cboInterCompanyAccount.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboInterCompanyAccount.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.cboInterCompanyAccount.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboInterCompanyAccount.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboInterCompanyAccount.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboInterCompanyAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboInterCompanyAccount.Location = New System.Drawing.Point(126, 3)
        Me.cboInterCompanyAccount.Name = "cboInterCompanyAccount"
        Me.cboInterCompanyAccount.Size = New System.Drawing.Size(241, 22)
        Me.cboInterCompanyAccount.TabIndex = 32
        '
        'AddSplitBtn
        '
        Me.AddSplitBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.AddSplitBtn.Location = New System.Drawing.Point(620, 625)
        Me.AddSplitBtn.Name = "AddSplitBtn"
        Me.AddSplitBtn.Size = New System.Drawing.Size(120, 23)
        Me.AddSplitBtn.TabIndex = 4
        Me.AddSplitBtn.Text = "_ADD"
        Me.AddSplitBtn.UseVisualStyleBackColor = true
        '
        'lblInterCompanyAccount
        '
        Me.lblInterCompanyAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lblInterCompanyAccount.AutoSize = true
        Me.lblInterCompanyAccount.Location = New System.Drawing.Point(3, 3)
        Me.lblInterCompanyAccount.Margin = New System.Windows.Forms.Padding(3)
        Me.lblInterCompanyAccount.Name = "lblInterCompanyAccount"
        Me.lblInterCompanyAccount.Size = New System.Drawing.Size(113, 27)
        Me.lblInterCompanyAccount.TabIndex = 33
        Me.lblInterCompanyAccount.Text = "_Mellemregningskonto"
        Me.lblInterCompanyAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPayment
        '
        Me.TabPayment.Controls.Add(Me.TableLayoutPanel10)
        Me.TabPayment.Location = New System.Drawing.Point(4, 22)
        Me.TabPayment.Name = "TabPayment"
        Me.TabPayment.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPayment.Size = New System.Drawing.Size(881, 665)
        Me.TabPayment.TabIndex = 5
        Me.TabPayment.Text = "PaymentInformation"
        Me.TabPayment.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 3
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 219!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel10.Controls.Add(Me.lblSWIFT_BIC, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.lblAccountNumber, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.txtSWIFT_BIC, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.txtAccountNumber, 1, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.lblSwiftDescription, 2, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.lblAccountNumberDescription, 2, 1)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 3
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(875, 659)
        Me.TableLayoutPanel10.TabIndex = 0
        '
        'lblSWIFT_BIC
        '
        Me.lblSWIFT_BIC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSWIFT_BIC.AutoSize = true
        Me.lblSWIFT_BIC.Location = New System.Drawing.Point(3, 6)
        Me.lblSWIFT_BIC.Name = "lblSWIFT_BIC"
        Me.lblSWIFT_BIC.Size = New System.Drawing.Size(34, 13)
        Me.lblSWIFT_BIC.TabIndex = 0
        Me.lblSWIFT_BIC.Text = "_swift"
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAccountNumber.AutoSize = true
        Me.lblAccountNumber.Location = New System.Drawing.Point(3, 32)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(89, 13)
        Me.lblAccountNumber.TabIndex = 1
        Me.lblAccountNumber.Text = "_accountNumber"
        '
        'txtSWIFT_BIC
        '
        Me.txtSWIFT_BIC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSWIFT_BIC.Location = New System.Drawing.Point(123, 3)
        Me.txtSWIFT_BIC.Name = "txtSWIFT_BIC"
        Me.txtSWIFT_BIC.ReadOnly = true
        Me.txtSWIFT_BIC.Size = New System.Drawing.Size(213, 20)
        Me.txtSWIFT_BIC.TabIndex = 2
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAccountNumber.Location = New System.Drawing.Point(123, 29)
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.ReadOnly = true
        Me.txtAccountNumber.Size = New System.Drawing.Size(213, 20)
        Me.txtAccountNumber.TabIndex = 3
        '
        'lblSwiftDescription
        '
        Me.lblSwiftDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSwiftDescription.AutoSize = true
        Me.lblSwiftDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblSwiftDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSwiftDescription.Location = New System.Drawing.Point(342, 6)
        Me.lblSwiftDescription.Name = "lblSwiftDescription"
        Me.lblSwiftDescription.Size = New System.Drawing.Size(163, 13)
        Me.lblSwiftDescription.TabIndex = 4
        Me.lblSwiftDescription.Text = "_ifSwiftThenInternationalTransfer"
        '
        'lblAccountNumberDescription
        '
        Me.lblAccountNumberDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAccountNumberDescription.AutoSize = true
        Me.lblAccountNumberDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAccountNumberDescription.Location = New System.Drawing.Point(342, 32)
        Me.lblAccountNumberDescription.Name = "lblAccountNumberDescription"
        Me.lblAccountNumberDescription.Size = New System.Drawing.Size(198, 13)
        Me.lblAccountNumberDescription.TabIndex = 5
        Me.lblAccountNumberDescription.Text = "_ifSwiftThenIbanNoElseAccountNumber"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 8, 5, 5)
        Me.Panel1.Size = New System.Drawing.Size(905, 746)
        Me.Panel1.TabIndex = 11
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MyTab, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 8)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(895, 733)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = true
        Me.btnOK.Location = New System.Drawing.Point(734, 700)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 30)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "_OK"
        Me.btnOK.UseVisualStyleBackColor = true
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = true
        Me.btnCancel.Location = New System.Drawing.Point(815, 700)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 30)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "_Cancel"
        Me.btnCancel.UseVisualStyleBackColor = true
        '
        'lblLogin
        '
        Me.lblLogin.AutoSize = true
        Me.lblLogin.Location = New System.Drawing.Point(15, 6)
        Me.lblLogin.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(39, 13)
        Me.lblLogin.TabIndex = 33
        Me.lblLogin.Text = "_Login"
        Me.lblLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNextApprover
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboNextApprover.DisplayLayout.Appearance = Appearance20
        Me.cboNextApprover.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboNextApprover.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cboNextApprover.DisplayLayout.GroupByBox.Appearance = Appearance21
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboNextApprover.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance22
        Me.cboNextApprover.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance23.BackColor2 = System.Drawing.SystemColors.Control
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboNextApprover.DisplayLayout.GroupByBox.PromptAppearance = Appearance23
        Me.cboNextApprover.DisplayLayout.MaxColScrollRegions = 1
        Me.cboNextApprover.DisplayLayout.MaxRowScrollRegions = 1
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboNextApprover.DisplayLayout.Override.ActiveCellAppearance = Appearance24
        Appearance25.BackColor = System.Drawing.SystemColors.Highlight
        Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboNextApprover.DisplayLayout.Override.ActiveRowAppearance = Appearance25
        Me.cboNextApprover.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboNextApprover.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Me.cboNextApprover.DisplayLayout.Override.CardAreaAppearance = Appearance26
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Appearance27.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboNextApprover.DisplayLayout.Override.CellAppearance = Appearance27
        Me.cboNextApprover.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboNextApprover.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.cboNextApprover.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance29.TextHAlignAsString = "Left"
        Me.cboNextApprover.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.cboNextApprover.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboNextApprover.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Me.cboNextApprover.DisplayLayout.Override.RowAppearance = Appearance30
        Me.cboNextApprover.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboNextApprover.DisplayLayout.Override.TemplateAddRowAppearance = Appearance31
        Me.cboNextApprover.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboNextApprover.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboNextApprover.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboNextApprover.Location = New System.Drawing.Point(183, 3)
        Me.cboNextApprover.Name = "cboNextApprover"
        Me.cboNextApprover.Size = New System.Drawing.Size(203, 22)
        Me.cboNextApprover.TabIndex = 32
        '
        'UltraDataSource1
        '
        Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2})
        '
        'ctrlCreditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = true
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctrlCreditor"
        Me.Size = New System.Drawing.Size(905, 746)
        Me.GrpCreditor.ResumeLayout(false)
        Me.GrpCreditor.PerformLayout
        Me.TableLayoutPanel5.ResumeLayout(false)
        Me.TableLayoutPanel5.PerformLayout
        Me.grpAddress.ResumeLayout(false)
        Me.grpAddress.PerformLayout
        Me.TableLayoutPanel6.ResumeLayout(false)
        Me.TableLayoutPanel6.PerformLayout
        CType(Me.cboCountryCode,System.ComponentModel.ISupportInitialize).EndInit
        Me.grpContact.ResumeLayout(false)
        Me.grpContact.PerformLayout
        Me.TableLayoutPanel7.ResumeLayout(false)
        Me.TableLayoutPanel7.PerformLayout
        Me.MyTab.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.TableLayoutPanel9.ResumeLayout(false)
        Me.TableLayoutPanel9.PerformLayout
        Me.TableLayoutPanel8.ResumeLayout(false)
        Me.TableLayoutPanel8.PerformLayout
        Me.TabInvoices.ResumeLayout(false)
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        Me.SplitContainer1.Panel2.PerformLayout
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        CType(Me.dg,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage2.ResumeLayout(false)
        Me.TableLayoutPanel3.ResumeLayout(false)
        Me.TableLayoutPanel3.PerformLayout
        Me.TabCustom.ResumeLayout(false)
        Me.TabSplit.ResumeLayout(false)
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        CType(Me.cboInterCompanyAccount,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPayment.ResumeLayout(false)
        Me.TableLayoutPanel10.ResumeLayout(false)
        Me.TableLayoutPanel10.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        CType(Me.cboNextApprover,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.UltraDataSource1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GrpCreditor As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblCredNo As System.Windows.Forms.Label
    Friend WithEvents lblWebsite As System.Windows.Forms.Label
    Friend WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents txtCVR As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtNo As System.Windows.Forms.TextBox
    Friend WithEvents lblCVR As System.Windows.Forms.Label
    Friend WithEvents grpAddress As System.Windows.Forms.GroupBox
    Friend WithEvents txtPay As System.Windows.Forms.TextBox
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents lblAddr2 As System.Windows.Forms.Label
    Friend WithEvents txtAdr2 As System.Windows.Forms.TextBox
    Friend WithEvents lblAddr1 As System.Windows.Forms.Label
    Friend WithEvents txtAdr1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents grpContact As System.Windows.Forms.GroupBox
    Friend WithEvents lblConName As System.Windows.Forms.Label
    Friend WithEvents txtConName As System.Windows.Forms.TextBox
    Friend WithEvents txtConEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblConEmail As System.Windows.Forms.Label
    Friend WithEvents txtConPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblConPhone As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents CboCur As Syveza.BFOnline.Controls.ctrlComboSelectCurrenct
    Friend WithEvents lblDefUser As System.Windows.Forms.Label
    Friend WithEvents cboUser As Syveza.BFOnline.Controls.ctrlCBOSelectUser
    Friend WithEvents MyTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboFlow As Syveza.BFOnline.Controls.ctrlCBOSelectFlow
    Friend WithEvents lblFlow As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblFlowMail As System.Windows.Forms.Label
    Friend WithEvents btnViewFlow As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtDefaultAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultAccount As System.Windows.Forms.Label
    Friend WithEvents TabInvoices As System.Windows.Forms.TabPage
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ctDocument As Syveza.BFOnline.Controls.ctrldocument
    Friend WithEvents txtOcrString As System.Windows.Forms.TextBox
    Friend WithEvents lblOcrString As System.Windows.Forms.Label
    Friend WithEvents TabCustom As TabPage
    Friend WithEvents TabSplit As TabPage
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents AddSplitBtn As Button
    Friend WithEvents DeleteSplitBtn As Button
    Friend WithEvents SplitList_Kreditor As ListView
    Friend WithEvents BrugerCol As ColumnHeader
    Friend WithEvents FlowCol As ColumnHeader
    Friend WithEvents SplitIdCol As ColumnHeader
    Friend WithEvents Split_ID As ColumnHeader
    Friend WithEvents IsSplitCheckBox As CheckBox
    Friend WithEvents cboInterCompanyAccount As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInterCompanyAccountDesc As Label
    Friend WithEvents lblInterCompanyAccount As Label
    Friend WithEvents lblLogin As Label
    Friend WithEvents cboNextApprover As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents lblCountry As Label
    Friend WithEvents txtCountry As TextBox
    Friend WithEvents lblCountryCode As Label
    Friend WithEvents cboCountryCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents TabPayment As TabPage
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents lblSWIFT_BIC As Label
    Friend WithEvents lblAccountNumber As Label
    Friend WithEvents txtSWIFT_BIC As TextBox
    Friend WithEvents txtAccountNumber As TextBox
    Friend WithEvents lblSwiftDescription As Label
    Friend WithEvents lblAccountNumberDescription As Label
    Friend WithEvents customFields As SyveZa.BatchFlow4.Controls.VendorCustomFields.CtrlVendorCustomFields
End Class
