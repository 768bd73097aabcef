namespace BFOnline.Creditor
{
    partial class CreditorControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance23 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance24 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance25 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance26 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance27 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance28 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance29 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance30 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance31 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance32 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance33 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance34 = new Infragistics.Win.Appearance();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            Infragistics.Win.Appearance appearance35 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance36 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance37 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance38 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance39 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance40 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance41 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance42 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance43 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance44 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance45 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance46 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance47 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance48 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance49 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance50 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance51 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance52 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance53 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance54 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance55 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance56 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance57 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance58 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinDataSource.UltraDataColumn ultraDataColumn1 = new Infragistics.Win.UltraWinDataSource.UltraDataColumn("Code");
            Infragistics.Win.UltraWinDataSource.UltraDataColumn ultraDataColumn2 = new Infragistics.Win.UltraWinDataSource.UltraDataColumn("Country");
            this.GrpCreditor = new System.Windows.Forms.GroupBox();
            this.TableLayoutPanel5 = new System.Windows.Forms.TableLayoutPanel();
            this.txtPhone = new System.Windows.Forms.TextBox();
            this.IsSplitCheckBox = new System.Windows.Forms.CheckBox();
            this.lblPhone = new System.Windows.Forms.Label();
            this.lblName = new System.Windows.Forms.Label();
            this.txtPay = new System.Windows.Forms.TextBox();
            this.lblCredNo = new System.Windows.Forms.Label();
            this.txtWebSite = new System.Windows.Forms.TextBox();
            this.lblWebsite = new System.Windows.Forms.Label();
            this.txtCVR = new System.Windows.Forms.TextBox();
            this.lblPayment = new System.Windows.Forms.Label();
            this.lblCVR = new System.Windows.Forms.Label();
            this.txtNo = new System.Windows.Forms.TextBox();
            this.txtName = new System.Windows.Forms.TextBox();
            this.grpAddress = new System.Windows.Forms.GroupBox();
            this.TableLayoutPanel6 = new System.Windows.Forms.TableLayoutPanel();
            this.txtCity = new System.Windows.Forms.TextBox();
            this.lblAddr1 = new System.Windows.Forms.Label();
            this.lblCity = new System.Windows.Forms.Label();
            this.lblAddr2 = new System.Windows.Forms.Label();
            this.txtZip = new System.Windows.Forms.TextBox();
            this.lblZip = new System.Windows.Forms.Label();
            this.txtAdr2 = new System.Windows.Forms.TextBox();
            this.txtAdr1 = new System.Windows.Forms.TextBox();
            this.lblCountry = new System.Windows.Forms.Label();
            this.txtCountry = new System.Windows.Forms.TextBox();
            this.lblCountryCode = new System.Windows.Forms.Label();
            this.cboCountryCode = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.grpContact = new System.Windows.Forms.GroupBox();
            this.TableLayoutPanel7 = new System.Windows.Forms.TableLayoutPanel();
            this.lblConName = new System.Windows.Forms.Label();
            this.lblConEmail = new System.Windows.Forms.Label();
            this.lblConPhone = new System.Windows.Forms.Label();
            this.txtConPhone = new System.Windows.Forms.TextBox();
            this.txtConName = new System.Windows.Forms.TextBox();
            this.txtConEmail = new System.Windows.Forms.TextBox();
            this.txtNote = new System.Windows.Forms.TextBox();
            this.lblCurrency = new System.Windows.Forms.Label();
            this.lblDefUser = new System.Windows.Forms.Label();
            this.MyTab = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.TableLayoutPanel9 = new System.Windows.Forms.TableLayoutPanel();
            this.TableLayoutPanel8 = new System.Windows.Forms.TableLayoutPanel();
            this.CboCur = new Syveza.BFOnline.Controls.ctrlComboSelectCurrenct();
            this.cboUser = new Syveza.BFOnline.Controls.ctrlCBOSelectUser();
            this.TabInvoices = new System.Windows.Forms.TabPage();
            this.SplitContainer1 = new System.Windows.Forms.SplitContainer();
            this.dg = new System.Windows.Forms.DataGridView();
            this.ctDocument = new Syveza.BFOnline.Controls.ctrldocument();
            this.TabPage2 = new System.Windows.Forms.TabPage();
            this.TableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel();
            this.lblFlow = new System.Windows.Forms.Label();
            this.txtOcrString = new System.Windows.Forms.TextBox();
            this.lblFlowMail = new System.Windows.Forms.Label();
            this.txtDefaultAccount = new System.Windows.Forms.TextBox();
            this.lblOcrString = new System.Windows.Forms.Label();
            this.lblDefaultAccount = new System.Windows.Forms.Label();
            this.txtInvoiceEmail = new System.Windows.Forms.TextBox();
            this.CboFlow = new Syveza.BFOnline.Controls.ctrlCBOSelectFlow();
            this.btnViewFlow = new System.Windows.Forms.Button();
            this.TabCustom = new System.Windows.Forms.TabPage();
            this.customFields = new SyveZa.BatchFlow4.Controls.VendorCustomFields.CtrlVendorCustomFields();
            this.TabSplit = new System.Windows.Forms.TabPage();
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.DeleteSplitBtn = new System.Windows.Forms.Button();
            this.SplitList_Kreditor = new System.Windows.Forms.ListView();
            this.BrugerCol = new System.Windows.Forms.ColumnHeader();
            this.FlowCol = new System.Windows.Forms.ColumnHeader();
            this.SplitIdCol = new System.Windows.Forms.ColumnHeader();
            this.Split_ID = new System.Windows.Forms.ColumnHeader();
            this.lblInterCompanyAccountDesc = new System.Windows.Forms.Label();
            this.cboInterCompanyAccount = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.AddSplitBtn = new System.Windows.Forms.Button();
            this.lblInterCompanyAccount = new System.Windows.Forms.Label();
            this.TabPayment = new System.Windows.Forms.TabPage();
            this.TableLayoutPanel10 = new System.Windows.Forms.TableLayoutPanel();
            this.lblSWIFT_BIC = new System.Windows.Forms.Label();
            this.lblAccountNumber = new System.Windows.Forms.Label();
            this.txtSWIFT_BIC = new System.Windows.Forms.TextBox();
            this.txtAccountNumber = new System.Windows.Forms.TextBox();
            this.lblSwiftDescription = new System.Windows.Forms.Label();
            this.lblAccountNumberDescription = new System.Windows.Forms.Label();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.lblLogin = new System.Windows.Forms.Label();
            this.cboNextApprover = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.UltraDataSource1 = new Infragistics.Win.UltraWinDataSource.UltraDataSource(this.components);
            this.chkIsMatch = new System.Windows.Forms.CheckBox();
            this.GrpCreditor.SuspendLayout();
            this.TableLayoutPanel5.SuspendLayout();
            this.grpAddress.SuspendLayout();
            this.TableLayoutPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboCountryCode)).BeginInit();
            this.grpContact.SuspendLayout();
            this.TableLayoutPanel7.SuspendLayout();
            this.MyTab.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.TableLayoutPanel9.SuspendLayout();
            this.TableLayoutPanel8.SuspendLayout();
            this.TabInvoices.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).BeginInit();
            this.SplitContainer1.Panel1.SuspendLayout();
            this.SplitContainer1.Panel2.SuspendLayout();
            this.SplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dg)).BeginInit();
            this.TabPage2.SuspendLayout();
            this.TableLayoutPanel3.SuspendLayout();
            this.TabCustom.SuspendLayout();
            this.TabSplit.SuspendLayout();
            this.TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboInterCompanyAccount)).BeginInit();
            this.TabPayment.SuspendLayout();
            this.TableLayoutPanel10.SuspendLayout();
            this.Panel1.SuspendLayout();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboNextApprover)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraDataSource1)).BeginInit();
            this.SuspendLayout();
            // 
            // GrpCreditor
            // 
            this.GrpCreditor.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            // Not AutoSize: Mono grows an AutoSize group box around its docked table on every layout pass.
            this.GrpCreditor.AutoSize = false;
            this.GrpCreditor.Controls.Add(this.TableLayoutPanel5);
            this.GrpCreditor.Location = new System.Drawing.Point(3, 3);
            this.GrpCreditor.Name = "GrpCreditor";
            this.GrpCreditor.Size = new System.Drawing.Size(869, 123);
            this.GrpCreditor.TabIndex = 0;
            this.GrpCreditor.TabStop = false;
            this.GrpCreditor.Text = "_Creditor";
            // 
            // TableLayoutPanel5
            // 
            this.TableLayoutPanel5.AutoSize = true;
            this.TableLayoutPanel5.ColumnCount = 5;
            this.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TableLayoutPanel5.Controls.Add(this.chkIsMatch, 5, 0);
            this.TableLayoutPanel5.Controls.Add(this.txtPhone, 3, 3);
            this.TableLayoutPanel5.Controls.Add(this.IsSplitCheckBox, 3, 0);
            this.TableLayoutPanel5.Controls.Add(this.lblPhone, 2, 3);
            this.TableLayoutPanel5.Controls.Add(this.lblName, 0, 0);
            this.TableLayoutPanel5.Controls.Add(this.txtPay, 1, 3);
            this.TableLayoutPanel5.Controls.Add(this.lblCredNo, 0, 1);
            this.TableLayoutPanel5.Controls.Add(this.txtWebSite, 1, 2);
            this.TableLayoutPanel5.Controls.Add(this.lblWebsite, 0, 2);
            this.TableLayoutPanel5.Controls.Add(this.txtCVR, 3, 1);
            this.TableLayoutPanel5.Controls.Add(this.lblPayment, 0, 3);
            this.TableLayoutPanel5.Controls.Add(this.lblCVR, 2, 1);
            this.TableLayoutPanel5.Controls.Add(this.txtNo, 1, 1);
            this.TableLayoutPanel5.Controls.Add(this.txtName, 1, 0);
            this.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel5.Location = new System.Drawing.Point(3, 16);
            this.TableLayoutPanel5.Name = "TableLayoutPanel5";
            this.TableLayoutPanel5.RowCount = 4;
            this.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TableLayoutPanel5.Size = new System.Drawing.Size(863, 104);
            this.TableLayoutPanel5.TabIndex = 10;
            // 
            // txtPhone
            // 
            this.TableLayoutPanel5.SetColumnSpan(this.txtPhone, 2);
            this.txtPhone.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtPhone.Location = new System.Drawing.Point(518, 81);
            this.txtPhone.Name = "txtPhone";
            this.txtPhone.Size = new System.Drawing.Size(342, 20);
            this.txtPhone.TabIndex = 5;
            // 
            // IsSplitCheckBox
            // 
            this.IsSplitCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.IsSplitCheckBox.AutoSize = true;
            this.IsSplitCheckBox.Location = new System.Drawing.Point(518, 4);
            this.IsSplitCheckBox.Name = "IsSplitCheckBox";
            this.IsSplitCheckBox.Size = new System.Drawing.Size(80, 17);
            this.IsSplitCheckBox.TabIndex = 13;
            this.IsSplitCheckBox.Text = "Bruger Split";
            this.IsSplitCheckBox.UseVisualStyleBackColor = true;
            this.IsSplitCheckBox.Click += new System.EventHandler(this.IsSplitCheckBox_Click);
            // 
            // lblPhone
            // 
            this.lblPhone.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblPhone.AutoSize = true;
            this.lblPhone.Location = new System.Drawing.Point(455, 84);
            this.lblPhone.Name = "lblPhone";
            this.lblPhone.Size = new System.Drawing.Size(44, 13);
            this.lblPhone.TabIndex = 10;
            this.lblPhone.Text = "_Phone";
            // 
            // lblName
            // 
            this.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblName.AutoSize = true;
            this.lblName.Location = new System.Drawing.Point(3, 6);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(41, 13);
            this.lblName.TabIndex = 4;
            this.lblName.Text = "_Name";
            // 
            // txtPay
            // 
            this.txtPay.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtPay.Location = new System.Drawing.Point(103, 81);
            this.txtPay.Name = "txtPay";
            this.txtPay.Size = new System.Drawing.Size(346, 20);
            this.txtPay.TabIndex = 4;
            this.txtPay.Leave += new System.EventHandler(this.txtPay_Leave);
            // 
            // lblCredNo
            // 
            this.lblCredNo.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCredNo.AutoSize = true;
            this.lblCredNo.Location = new System.Drawing.Point(3, 32);
            this.lblCredNo.Name = "lblCredNo";
            this.lblCredNo.Size = new System.Drawing.Size(49, 13);
            this.lblCredNo.TabIndex = 0;
            this.lblCredNo.Text = "_CredNo";
            // 
            // txtWebSite
            // 
            this.TableLayoutPanel5.SetColumnSpan(this.txtWebSite, 4);
            this.txtWebSite.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtWebSite.Location = new System.Drawing.Point(103, 55);
            this.txtWebSite.Name = "txtWebSite";
            this.txtWebSite.Size = new System.Drawing.Size(757, 20);
            this.txtWebSite.TabIndex = 3;
            // 
            // lblWebsite
            // 
            this.lblWebsite.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblWebsite.AutoSize = true;
            this.lblWebsite.Location = new System.Drawing.Point(3, 58);
            this.lblWebsite.Name = "lblWebsite";
            this.lblWebsite.Size = new System.Drawing.Size(52, 13);
            this.lblWebsite.TabIndex = 7;
            this.lblWebsite.Text = "_Website";
            // 
            // txtCVR
            // 
            this.TableLayoutPanel5.SetColumnSpan(this.txtCVR, 2);
            this.txtCVR.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtCVR.Location = new System.Drawing.Point(518, 29);
            this.txtCVR.Name = "txtCVR";
            this.txtCVR.Size = new System.Drawing.Size(342, 20);
            this.txtCVR.TabIndex = 2;
            // 
            // lblPayment
            // 
            this.lblPayment.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblPayment.AutoSize = true;
            this.lblPayment.Location = new System.Drawing.Point(3, 84);
            this.lblPayment.Name = "lblPayment";
            this.lblPayment.Size = new System.Drawing.Size(55, 13);
            this.lblPayment.TabIndex = 8;
            this.lblPayment.Text = "_PayDays";
            // 
            // lblCVR
            // 
            this.lblCVR.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCVR.AutoSize = true;
            this.lblCVR.Location = new System.Drawing.Point(455, 32);
            this.lblCVR.Name = "lblCVR";
            this.lblCVR.Size = new System.Drawing.Size(57, 13);
            this.lblCVR.TabIndex = 2;
            this.lblCVR.Text = "_CredCVR";
            // 
            // txtNo
            // 
            this.txtNo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNo.Location = new System.Drawing.Point(103, 29);
            this.txtNo.Name = "txtNo";
            this.txtNo.Size = new System.Drawing.Size(346, 20);
            this.txtNo.TabIndex = 1;
            // 
            // txtName
            // 
            this.txtName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtName.Location = new System.Drawing.Point(103, 3);
            this.txtName.Name = "txtName";
            this.txtName.Size = new System.Drawing.Size(346, 20);
            this.txtName.TabIndex = 0;
            // 
            // grpAddress
            // 
            this.grpAddress.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpAddress.AutoSize = false;
            this.grpAddress.Controls.Add(this.TableLayoutPanel6);
            this.grpAddress.Location = new System.Drawing.Point(3, 132);
            this.grpAddress.Name = "grpAddress";
            this.grpAddress.Size = new System.Drawing.Size(869, 125);
            this.grpAddress.TabIndex = 1;
            this.grpAddress.TabStop = false;
            this.grpAddress.Text = "_Address";
            // 
            // TableLayoutPanel6
            // 
            this.TableLayoutPanel6.AutoSize = true;
            this.TableLayoutPanel6.ColumnCount = 4;
            this.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel6.Controls.Add(this.txtCity, 3, 2);
            this.TableLayoutPanel6.Controls.Add(this.lblAddr1, 0, 0);
            this.TableLayoutPanel6.Controls.Add(this.lblCity, 2, 2);
            this.TableLayoutPanel6.Controls.Add(this.lblAddr2, 0, 1);
            this.TableLayoutPanel6.Controls.Add(this.txtZip, 1, 2);
            this.TableLayoutPanel6.Controls.Add(this.lblZip, 0, 2);
            this.TableLayoutPanel6.Controls.Add(this.txtAdr2, 1, 1);
            this.TableLayoutPanel6.Controls.Add(this.txtAdr1, 1, 0);
            this.TableLayoutPanel6.Controls.Add(this.lblCountry, 2, 3);
            this.TableLayoutPanel6.Controls.Add(this.txtCountry, 3, 3);
            this.TableLayoutPanel6.Controls.Add(this.lblCountryCode, 0, 3);
            this.TableLayoutPanel6.Controls.Add(this.cboCountryCode, 1, 3);
            this.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel6.Location = new System.Drawing.Point(3, 16);
            this.TableLayoutPanel6.Name = "TableLayoutPanel6";
            this.TableLayoutPanel6.RowCount = 4;
            this.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel6.Size = new System.Drawing.Size(863, 106);
            this.TableLayoutPanel6.TabIndex = 10;
            // 
            // txtCity
            // 
            this.txtCity.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtCity.Location = new System.Drawing.Point(277, 55);
            this.txtCity.Name = "txtCity";
            this.txtCity.Size = new System.Drawing.Size(583, 20);
            this.txtCity.TabIndex = 9;
            // 
            // lblAddr1
            // 
            this.lblAddr1.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAddr1.AutoSize = true;
            this.lblAddr1.Location = new System.Drawing.Point(3, 6);
            this.lblAddr1.Name = "lblAddr1";
            this.lblAddr1.Size = new System.Drawing.Size(57, 13);
            this.lblAddr1.TabIndex = 6;
            this.lblAddr1.Text = "_Address1";
            // 
            // lblCity
            // 
            this.lblCity.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCity.AutoSize = true;
            this.lblCity.Location = new System.Drawing.Point(222, 58);
            this.lblCity.Name = "lblCity";
            this.lblCity.Size = new System.Drawing.Size(30, 13);
            this.lblCity.TabIndex = 11;
            this.lblCity.Text = "_City";
            // 
            // lblAddr2
            // 
            this.lblAddr2.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAddr2.AutoSize = true;
            this.lblAddr2.Location = new System.Drawing.Point(3, 32);
            this.lblAddr2.Name = "lblAddr2";
            this.lblAddr2.Size = new System.Drawing.Size(57, 13);
            this.lblAddr2.TabIndex = 8;
            this.lblAddr2.Text = "_Address2";
            // 
            // txtZip
            // 
            this.txtZip.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtZip.Location = new System.Drawing.Point(103, 55);
            this.txtZip.Name = "txtZip";
            this.txtZip.Size = new System.Drawing.Size(113, 20);
            this.txtZip.TabIndex = 8;
            // 
            // lblZip
            // 
            this.lblZip.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblZip.AutoSize = true;
            this.lblZip.Location = new System.Drawing.Point(3, 58);
            this.lblZip.Name = "lblZip";
            this.lblZip.Size = new System.Drawing.Size(28, 13);
            this.lblZip.TabIndex = 9;
            this.lblZip.Text = "_Zip";
            // 
            // txtAdr2
            // 
            this.TableLayoutPanel6.SetColumnSpan(this.txtAdr2, 3);
            this.txtAdr2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtAdr2.Location = new System.Drawing.Point(103, 29);
            this.txtAdr2.Name = "txtAdr2";
            this.txtAdr2.Size = new System.Drawing.Size(757, 20);
            this.txtAdr2.TabIndex = 7;
            // 
            // txtAdr1
            // 
            this.TableLayoutPanel6.SetColumnSpan(this.txtAdr1, 3);
            this.txtAdr1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtAdr1.Location = new System.Drawing.Point(103, 3);
            this.txtAdr1.Name = "txtAdr1";
            this.txtAdr1.Size = new System.Drawing.Size(757, 20);
            this.txtAdr1.TabIndex = 6;
            // 
            // lblCountry
            // 
            this.lblCountry.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCountry.AutoSize = true;
            this.lblCountry.Location = new System.Drawing.Point(222, 85);
            this.lblCountry.Name = "lblCountry";
            this.lblCountry.Size = new System.Drawing.Size(49, 13);
            this.lblCountry.TabIndex = 13;
            this.lblCountry.Text = "_Country";
            // 
            // txtCountry
            // 
            this.txtCountry.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtCountry.Location = new System.Drawing.Point(277, 81);
            this.txtCountry.Name = "txtCountry";
            this.txtCountry.Size = new System.Drawing.Size(583, 20);
            this.txtCountry.TabIndex = 11;
            // 
            // lblCountryCode
            // 
            this.lblCountryCode.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCountryCode.AutoSize = true;
            this.lblCountryCode.Location = new System.Drawing.Point(3, 85);
            this.lblCountryCode.Name = "lblCountryCode";
            this.lblCountryCode.Size = new System.Drawing.Size(74, 13);
            this.lblCountryCode.TabIndex = 14;
            this.lblCountryCode.Text = "_CountryCode";
            // 
            // cboCountryCode
            // 
            this.cboCountryCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            appearance23.BackColor = System.Drawing.SystemColors.Window;
            appearance23.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboCountryCode.DisplayLayout.Appearance = appearance23;
            this.cboCountryCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboCountryCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance24.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance24.BorderColor = System.Drawing.SystemColors.Window;
            this.cboCountryCode.DisplayLayout.GroupByBox.Appearance = appearance24;
            appearance25.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboCountryCode.DisplayLayout.GroupByBox.BandLabelAppearance = appearance25;
            this.cboCountryCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance26.BackColor2 = System.Drawing.SystemColors.Control;
            appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance26.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboCountryCode.DisplayLayout.GroupByBox.PromptAppearance = appearance26;
            this.cboCountryCode.DisplayLayout.MaxColScrollRegions = 1;
            this.cboCountryCode.DisplayLayout.MaxRowScrollRegions = 1;
            appearance27.BackColor = System.Drawing.SystemColors.Window;
            appearance27.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboCountryCode.DisplayLayout.Override.ActiveCellAppearance = appearance27;
            appearance28.BackColor = System.Drawing.SystemColors.Highlight;
            appearance28.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboCountryCode.DisplayLayout.Override.ActiveRowAppearance = appearance28;
            this.cboCountryCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboCountryCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance29.BackColor = System.Drawing.SystemColors.Window;
            this.cboCountryCode.DisplayLayout.Override.CardAreaAppearance = appearance29;
            appearance30.BorderColor = System.Drawing.Color.Silver;
            appearance30.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboCountryCode.DisplayLayout.Override.CellAppearance = appearance30;
            this.cboCountryCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboCountryCode.DisplayLayout.Override.CellPadding = 0;
            appearance31.BackColor = System.Drawing.SystemColors.Control;
            appearance31.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance31.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance31.BorderColor = System.Drawing.SystemColors.Window;
            this.cboCountryCode.DisplayLayout.Override.GroupByRowAppearance = appearance31;
            appearance32.TextHAlignAsString = "Left";
            this.cboCountryCode.DisplayLayout.Override.HeaderAppearance = appearance32;
            this.cboCountryCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboCountryCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance33.BackColor = System.Drawing.SystemColors.Window;
            appearance33.BorderColor = System.Drawing.Color.Silver;
            this.cboCountryCode.DisplayLayout.Override.RowAppearance = appearance33;
            this.cboCountryCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance34.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboCountryCode.DisplayLayout.Override.TemplateAddRowAppearance = appearance34;
            this.cboCountryCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboCountryCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred;
            this.cboCountryCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboCountryCode.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cboCountryCode.Location = new System.Drawing.Point(103, 81);
            this.cboCountryCode.Name = "cboCountryCode";
            this.cboCountryCode.Size = new System.Drawing.Size(113, 22);
            this.cboCountryCode.TabIndex = 10;
            this.cboCountryCode.Leave += new System.EventHandler(this.CboCountryCode_Leave);
            // 
            // grpContact
            // 
            this.grpContact.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpContact.AutoSize = false;
            this.grpContact.Controls.Add(this.TableLayoutPanel7);
            this.grpContact.Location = new System.Drawing.Point(3, 263);
            this.grpContact.Name = "grpContact";
            this.grpContact.Size = new System.Drawing.Size(869, 71);
            this.grpContact.TabIndex = 3;
            this.grpContact.TabStop = false;
            this.grpContact.Text = "_Contact";
            // 
            // TableLayoutPanel7
            // 
            this.TableLayoutPanel7.AutoSize = true;
            this.TableLayoutPanel7.ColumnCount = 4;
            this.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel7.Controls.Add(this.lblConName, 0, 0);
            this.TableLayoutPanel7.Controls.Add(this.lblConEmail, 2, 1);
            this.TableLayoutPanel7.Controls.Add(this.lblConPhone, 0, 1);
            this.TableLayoutPanel7.Controls.Add(this.txtConPhone, 1, 1);
            this.TableLayoutPanel7.Controls.Add(this.txtConName, 1, 0);
            this.TableLayoutPanel7.Controls.Add(this.txtConEmail, 3, 1);
            this.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel7.Location = new System.Drawing.Point(3, 16);
            this.TableLayoutPanel7.Name = "TableLayoutPanel7";
            this.TableLayoutPanel7.RowCount = 2;
            this.TableLayoutPanel7.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel7.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel7.Size = new System.Drawing.Size(863, 52);
            this.TableLayoutPanel7.TabIndex = 10;
            // 
            // lblConName
            // 
            this.lblConName.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblConName.AutoSize = true;
            this.lblConName.Location = new System.Drawing.Point(3, 6);
            this.lblConName.Name = "lblConName";
            this.lblConName.Size = new System.Drawing.Size(41, 13);
            this.lblConName.TabIndex = 8;
            this.lblConName.Text = "_Name";
            // 
            // lblConEmail
            // 
            this.lblConEmail.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblConEmail.AutoSize = true;
            this.lblConEmail.Location = new System.Drawing.Point(221, 32);
            this.lblConEmail.Name = "lblConEmail";
            this.lblConEmail.Size = new System.Drawing.Size(38, 13);
            this.lblConEmail.TabIndex = 13;
            this.lblConEmail.Text = "_Email";
            // 
            // lblConPhone
            // 
            this.lblConPhone.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblConPhone.AutoSize = true;
            this.lblConPhone.Location = new System.Drawing.Point(3, 32);
            this.lblConPhone.Name = "lblConPhone";
            this.lblConPhone.Size = new System.Drawing.Size(44, 13);
            this.lblConPhone.TabIndex = 11;
            this.lblConPhone.Text = "_Phone";
            // 
            // txtConPhone
            // 
            this.txtConPhone.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtConPhone.Location = new System.Drawing.Point(103, 29);
            this.txtConPhone.Name = "txtConPhone";
            this.txtConPhone.Size = new System.Drawing.Size(112, 20);
            this.txtConPhone.TabIndex = 13;
            // 
            // txtConName
            // 
            this.TableLayoutPanel7.SetColumnSpan(this.txtConName, 3);
            this.txtConName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtConName.Location = new System.Drawing.Point(103, 3);
            this.txtConName.Name = "txtConName";
            this.txtConName.Size = new System.Drawing.Size(757, 20);
            this.txtConName.TabIndex = 12;
            // 
            // txtConEmail
            // 
            this.txtConEmail.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtConEmail.Location = new System.Drawing.Point(265, 29);
            this.txtConEmail.Name = "txtConEmail";
            this.txtConEmail.Size = new System.Drawing.Size(595, 20);
            this.txtConEmail.TabIndex = 14;
            // 
            // txtNote
            // 
            this.txtNote.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNote.Location = new System.Drawing.Point(3, 373);
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(869, 283);
            this.txtNote.TabIndex = 4;
            // 
            // lblCurrency
            // 
            this.lblCurrency.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCurrency.AutoSize = true;
            this.lblCurrency.Location = new System.Drawing.Point(3, 7);
            this.lblCurrency.Name = "lblCurrency";
            this.lblCurrency.Size = new System.Drawing.Size(55, 13);
            this.lblCurrency.TabIndex = 6;
            this.lblCurrency.Text = "_Currency";
            // 
            // lblDefUser
            // 
            this.lblDefUser.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblDefUser.AutoSize = true;
            this.lblDefUser.Location = new System.Drawing.Point(246, 7);
            this.lblDefUser.Name = "lblDefUser";
            this.lblDefUser.Size = new System.Drawing.Size(35, 13);
            this.lblDefUser.TabIndex = 8;
            this.lblDefUser.Text = "_User";
            // 
            // MyTab
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.MyTab, 2);
            this.MyTab.Controls.Add(this.TabPage1);
            this.MyTab.Controls.Add(this.TabInvoices);
            this.MyTab.Controls.Add(this.TabPage2);
            this.MyTab.Controls.Add(this.TabCustom);
            this.MyTab.Controls.Add(this.TabSplit);
            this.MyTab.Controls.Add(this.TabPayment);
            this.MyTab.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MyTab.Location = new System.Drawing.Point(3, 3);
            this.MyTab.Name = "MyTab";
            this.MyTab.SelectedIndex = 0;
            this.MyTab.Size = new System.Drawing.Size(889, 691);
            this.MyTab.TabIndex = 10;
            this.MyTab.SelectedIndexChanged += new System.EventHandler(this.MyTab_SelectedIndexChanged);
            // 
            // TabPage1
            // 
            this.TabPage1.Controls.Add(this.TableLayoutPanel9);
            this.TabPage1.Location = new System.Drawing.Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(881, 665);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "_Kreditor";
            this.TabPage1.UseVisualStyleBackColor = true;
            // 
            // TableLayoutPanel9
            // 
            this.TableLayoutPanel9.ColumnCount = 1;
            this.TableLayoutPanel9.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TableLayoutPanel9.Controls.Add(this.GrpCreditor, 0, 0);
            this.TableLayoutPanel9.Controls.Add(this.TableLayoutPanel8, 0, 3);
            this.TableLayoutPanel9.Controls.Add(this.grpAddress, 0, 1);
            this.TableLayoutPanel9.Controls.Add(this.grpContact, 0, 2);
            this.TableLayoutPanel9.Controls.Add(this.txtNote, 0, 4);
            this.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel9.Location = new System.Drawing.Point(3, 3);
            this.TableLayoutPanel9.Name = "TableLayoutPanel9";
            this.TableLayoutPanel9.RowCount = 5;
            this.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TableLayoutPanel9.Size = new System.Drawing.Size(875, 659);
            this.TableLayoutPanel9.TabIndex = 11;
            // 
            // TableLayoutPanel8
            // 
            this.TableLayoutPanel8.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.TableLayoutPanel8.AutoSize = true;
            this.TableLayoutPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.TableLayoutPanel8.ColumnCount = 4;
            this.TableLayoutPanel8.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.TableLayoutPanel8.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143F));
            this.TableLayoutPanel8.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel8.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel8.Controls.Add(this.lblCurrency, 0, 0);
            this.TableLayoutPanel8.Controls.Add(this.CboCur, 1, 0);
            this.TableLayoutPanel8.Controls.Add(this.lblDefUser, 2, 0);
            this.TableLayoutPanel8.Controls.Add(this.cboUser, 3, 0);
            this.TableLayoutPanel8.Location = new System.Drawing.Point(6, 340);
            this.TableLayoutPanel8.Margin = new System.Windows.Forms.Padding(6, 3, 3, 3);
            this.TableLayoutPanel8.Name = "TableLayoutPanel8";
            this.TableLayoutPanel8.RowCount = 2;
            this.TableLayoutPanel8.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel8.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel8.Size = new System.Drawing.Size(866, 27);
            this.TableLayoutPanel8.TabIndex = 10;
            // 
            // CboCur
            // 
            this.CboCur.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.CboCur.AutoSize = true;
            this.CboCur.Location = new System.Drawing.Point(103, 3);
            this.CboCur.Name = "CboCur";
            this.CboCur.SelectedItem = null;
            this.CboCur.Size = new System.Drawing.Size(137, 21);
            this.CboCur.TabIndex = 15;
            // 
            // cboUser
            // 
            this.cboUser.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cboUser.AutoSize = true;
            this.cboUser.Location = new System.Drawing.Point(287, 3);
            this.cboUser.Name = "cboUser";
            this.cboUser.Size = new System.Drawing.Size(576, 21);
            this.cboUser.TabIndex = 15;
            // 
            // TabInvoices
            // 
            this.TabInvoices.Controls.Add(this.SplitContainer1);
            this.TabInvoices.Location = new System.Drawing.Point(4, 22);
            this.TabInvoices.Name = "TabInvoices";
            this.TabInvoices.Padding = new System.Windows.Forms.Padding(3);
            this.TabInvoices.Size = new System.Drawing.Size(881, 665);
            this.TabInvoices.TabIndex = 2;
            this.TabInvoices.Text = "_Invoices";
            this.TabInvoices.UseVisualStyleBackColor = true;
            // 
            // SplitContainer1
            // 
            this.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SplitContainer1.Location = new System.Drawing.Point(3, 3);
            this.SplitContainer1.Name = "SplitContainer1";
            this.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // SplitContainer1.Panel1
            // 
            this.SplitContainer1.Panel1.Controls.Add(this.dg);
            // 
            // SplitContainer1.Panel2
            // 
            this.SplitContainer1.Panel2.Controls.Add(this.ctDocument);
            this.SplitContainer1.Size = new System.Drawing.Size(875, 659);
            this.SplitContainer1.SplitterDistance = 217;
            this.SplitContainer1.TabIndex = 1;
            // 
            // dg
            // 
            this.dg.AllowUserToAddRows = false;
            this.dg.AllowUserToDeleteRows = false;
            this.dg.AllowUserToOrderColumns = true;
            this.dg.AllowUserToResizeRows = false;
            this.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dg.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dg.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dg.DefaultCellStyle = dataGridViewCellStyle2;
            this.dg.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dg.Location = new System.Drawing.Point(0, 0);
            this.dg.MultiSelect = false;
            this.dg.Name = "dg";
            this.dg.ReadOnly = true;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dg.RowHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.dg.RowHeadersVisible = false;
            this.dg.RowHeadersWidth = 62;
            this.dg.RowTemplate.Height = 18;
            this.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dg.Size = new System.Drawing.Size(875, 217);
            this.dg.TabIndex = 0;
            this.dg.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.dg_RowEnter);
            // 
            // ctDocument
            // 
            this.ctDocument.AutoSize = true;
            this.ctDocument.BackColor = System.Drawing.SystemColors.Window;
            this.ctDocument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ctDocument.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal;
            this.ctDocument.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctDocument.Location = new System.Drawing.Point(0, 0);
            this.ctDocument.Name = "ctDocument";
            this.ctDocument.Size = new System.Drawing.Size(875, 438);
            this.ctDocument.TabIndex = 0;
            // 
            // TabPage2
            // 
            this.TabPage2.Controls.Add(this.TableLayoutPanel3);
            this.TabPage2.Controls.Add(this.btnViewFlow);
            this.TabPage2.Location = new System.Drawing.Point(4, 22);
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage2.Size = new System.Drawing.Size(881, 665);
            this.TabPage2.TabIndex = 1;
            this.TabPage2.Text = "_Flow";
            this.TabPage2.UseVisualStyleBackColor = true;
            // 
            // TableLayoutPanel3
            // 
            this.TableLayoutPanel3.ColumnCount = 3;
            this.TableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.TableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel3.Controls.Add(this.lblFlow, 0, 0);
            this.TableLayoutPanel3.Controls.Add(this.txtOcrString, 1, 3);
            this.TableLayoutPanel3.Controls.Add(this.lblFlowMail, 0, 1);
            this.TableLayoutPanel3.Controls.Add(this.txtDefaultAccount, 1, 2);
            this.TableLayoutPanel3.Controls.Add(this.lblOcrString, 0, 3);
            this.TableLayoutPanel3.Controls.Add(this.lblDefaultAccount, 0, 2);
            this.TableLayoutPanel3.Controls.Add(this.txtInvoiceEmail, 1, 1);
            this.TableLayoutPanel3.Controls.Add(this.CboFlow, 1, 0);
            this.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel3.Location = new System.Drawing.Point(3, 3);
            this.TableLayoutPanel3.Name = "TableLayoutPanel3";
            this.TableLayoutPanel3.Padding = new System.Windows.Forms.Padding(0, 10, 0, 0);
            this.TableLayoutPanel3.RowCount = 5;
            this.TableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel3.Size = new System.Drawing.Size(875, 659);
            this.TableLayoutPanel3.TabIndex = 9;
            // 
            // lblFlow
            // 
            this.lblFlow.AutoSize = true;
            this.lblFlow.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblFlow.Location = new System.Drawing.Point(3, 10);
            this.lblFlow.Name = "lblFlow";
            this.lblFlow.Size = new System.Drawing.Size(94, 27);
            this.lblFlow.TabIndex = 1;
            this.lblFlow.Text = "_Flow";
            // 
            // txtOcrString
            // 
            this.txtOcrString.Dock = System.Windows.Forms.DockStyle.Left;
            this.txtOcrString.Location = new System.Drawing.Point(103, 92);
            this.txtOcrString.Name = "txtOcrString";
            this.txtOcrString.Size = new System.Drawing.Size(433, 20);
            this.txtOcrString.TabIndex = 8;
            // 
            // lblFlowMail
            // 
            this.lblFlowMail.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblFlowMail.AutoSize = true;
            this.lblFlowMail.Location = new System.Drawing.Point(3, 43);
            this.lblFlowMail.Name = "lblFlowMail";
            this.lblFlowMail.Size = new System.Drawing.Size(38, 13);
            this.lblFlowMail.TabIndex = 2;
            this.lblFlowMail.Text = "_Email";
            // 
            // txtDefaultAccount
            // 
            this.txtDefaultAccount.Dock = System.Windows.Forms.DockStyle.Left;
            this.txtDefaultAccount.Location = new System.Drawing.Point(103, 66);
            this.txtDefaultAccount.Name = "txtDefaultAccount";
            this.txtDefaultAccount.Size = new System.Drawing.Size(433, 20);
            this.txtDefaultAccount.TabIndex = 6;
            // 
            // lblOcrString
            // 
            this.lblOcrString.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblOcrString.AutoSize = true;
            this.lblOcrString.Location = new System.Drawing.Point(3, 95);
            this.lblOcrString.Name = "lblOcrString";
            this.lblOcrString.Size = new System.Drawing.Size(63, 13);
            this.lblOcrString.TabIndex = 7;
            this.lblOcrString.Text = "_OCRString";
            // 
            // lblDefaultAccount
            // 
            this.lblDefaultAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblDefaultAccount.AutoSize = true;
            this.lblDefaultAccount.Location = new System.Drawing.Point(3, 69);
            this.lblDefaultAccount.Name = "lblDefaultAccount";
            this.lblDefaultAccount.Size = new System.Drawing.Size(47, 13);
            this.lblDefaultAccount.TabIndex = 5;
            this.lblDefaultAccount.Text = "Account";
            // 
            // txtInvoiceEmail
            // 
            this.txtInvoiceEmail.Dock = System.Windows.Forms.DockStyle.Left;
            this.txtInvoiceEmail.Location = new System.Drawing.Point(103, 40);
            this.txtInvoiceEmail.Name = "txtInvoiceEmail";
            this.txtInvoiceEmail.Size = new System.Drawing.Size(433, 20);
            this.txtInvoiceEmail.TabIndex = 3;
            // 
            // CboFlow
            // 
            this.CboFlow.AllowAddNew = false;
            this.CboFlow.AutoSize = true;
            this.CboFlow.Dock = System.Windows.Forms.DockStyle.Fill;
            this.CboFlow.Location = new System.Drawing.Point(103, 13);
            this.CboFlow.Name = "CboFlow";
            this.CboFlow.ShowButtons = false;
            this.CboFlow.Size = new System.Drawing.Size(433, 21);
            this.CboFlow.TabIndex = 0;
            this.CboFlow.SelectedChanged += new Syveza.BFOnline.Controls.ctrlCBOSelectFlow.SelectedChangedEventHandler(this.CboFlow_SelectedChanged);
            // 
            // btnViewFlow
            // 
            this.btnViewFlow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnViewFlow.Location = new System.Drawing.Point(1280, 17);
            this.btnViewFlow.Name = "btnViewFlow";
            this.btnViewFlow.Size = new System.Drawing.Size(75, 23);
            this.btnViewFlow.TabIndex = 4;
            this.btnViewFlow.Text = "Flow";
            this.btnViewFlow.UseVisualStyleBackColor = true;
            this.btnViewFlow.Click += new System.EventHandler(this.btnViewFlow_Click);
            // 
            // TabCustom
            // 
            this.TabCustom.BackColor = System.Drawing.Color.White;
            this.TabCustom.Controls.Add(this.customFields);
            this.TabCustom.Location = new System.Drawing.Point(4, 22);
            this.TabCustom.Name = "TabCustom";
            this.TabCustom.Padding = new System.Windows.Forms.Padding(3);
            this.TabCustom.Size = new System.Drawing.Size(881, 665);
            this.TabCustom.TabIndex = 3;
            this.TabCustom.Text = "_CustomFields";
            // 
            // customFields
            // 
            this.customFields.Dock = System.Windows.Forms.DockStyle.Fill;
            this.customFields.Location = new System.Drawing.Point(3, 3);
            this.customFields.Name = "customFields";
            this.customFields.Size = new System.Drawing.Size(875, 659);
            this.customFields.TabIndex = 0;
            this.customFields.VendorNo = "";
            // 
            // TabSplit
            // 
            this.TabSplit.Controls.Add(this.TableLayoutPanel2);
            this.TabSplit.Location = new System.Drawing.Point(4, 22);
            this.TabSplit.Name = "TabSplit";
            this.TabSplit.Padding = new System.Windows.Forms.Padding(3);
            this.TabSplit.Size = new System.Drawing.Size(881, 665);
            this.TabSplit.TabIndex = 4;
            this.TabSplit.Text = "Split";
            this.TabSplit.UseVisualStyleBackColor = true;
            // 
            // TableLayoutPanel2
            // 
            this.TableLayoutPanel2.ColumnCount = 4;
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.13889F));
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.27779F));
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.64618F));
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.93714F));
            this.TableLayoutPanel2.Controls.Add(this.DeleteSplitBtn, 3, 2);
            this.TableLayoutPanel2.Controls.Add(this.SplitList_Kreditor, 0, 1);
            this.TableLayoutPanel2.Controls.Add(this.lblInterCompanyAccountDesc, 2, 0);
            this.TableLayoutPanel2.Controls.Add(this.cboInterCompanyAccount, 1, 0);
            this.TableLayoutPanel2.Controls.Add(this.AddSplitBtn, 2, 2);
            this.TableLayoutPanel2.Controls.Add(this.lblInterCompanyAccount, 0, 0);
            this.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel2.Location = new System.Drawing.Point(3, 3);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            this.TableLayoutPanel2.RowCount = 3;
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.101837F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 89.4968F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.401358F));
            this.TableLayoutPanel2.Size = new System.Drawing.Size(875, 659);
            this.TableLayoutPanel2.TabIndex = 4;
            // 
            // DeleteSplitBtn
            // 
            this.DeleteSplitBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.DeleteSplitBtn.Location = new System.Drawing.Point(752, 625);
            this.DeleteSplitBtn.Name = "DeleteSplitBtn";
            this.DeleteSplitBtn.Size = new System.Drawing.Size(120, 23);
            this.DeleteSplitBtn.TabIndex = 3;
            this.DeleteSplitBtn.Text = "_DELETE";
            this.DeleteSplitBtn.UseVisualStyleBackColor = true;
            this.DeleteSplitBtn.Click += new System.EventHandler(this.DeleteSplit_Click);
            // 
            // SplitList_Kreditor
            // 
            this.SplitList_Kreditor.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.BrugerCol,
            this.FlowCol,
            this.SplitIdCol,
            this.Split_ID});
            this.TableLayoutPanel2.SetColumnSpan(this.SplitList_Kreditor, 4);
            this.SplitList_Kreditor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SplitList_Kreditor.FullRowSelect = true;
            this.SplitList_Kreditor.GridLines = true;
            this.SplitList_Kreditor.HideSelection = false;
            this.SplitList_Kreditor.Location = new System.Drawing.Point(3, 36);
            this.SplitList_Kreditor.Name = "SplitList_Kreditor";
            this.SplitList_Kreditor.Size = new System.Drawing.Size(869, 583);
            this.SplitList_Kreditor.TabIndex = 1;
            this.SplitList_Kreditor.UseCompatibleStateImageBehavior = false;
            this.SplitList_Kreditor.View = System.Windows.Forms.View.Details;
            this.SplitList_Kreditor.ColumnWidthChanging += new System.Windows.Forms.ColumnWidthChangingEventHandler(this.SplitList_Kreditor_ColumnWidthChanging);
            this.SplitList_Kreditor.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.SplitList_User_MouseDoubleClick);
            // 
            // BrugerCol
            // 
            this.BrugerCol.Text = "Bruger";
            this.BrugerCol.Width = 200;
            // 
            // FlowCol
            // 
            this.FlowCol.Text = "Flow";
            this.FlowCol.Width = 244;
            // 
            // SplitIdCol
            // 
            this.SplitIdCol.Text = "SplitId";
            this.SplitIdCol.Width = 277;
            // 
            // Split_ID
            // 
            this.Split_ID.Width = 0;
            // 
            // lblInterCompanyAccountDesc
            // 
            this.lblInterCompanyAccountDesc.AutoSize = true;
            this.lblInterCompanyAccountDesc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblInterCompanyAccountDesc.Location = new System.Drawing.Point(373, 3);
            this.lblInterCompanyAccountDesc.Margin = new System.Windows.Forms.Padding(3);
            this.lblInterCompanyAccountDesc.Name = "lblInterCompanyAccountDesc";
            this.lblInterCompanyAccountDesc.Size = new System.Drawing.Size(367, 27);
            this.lblInterCompanyAccountDesc.TabIndex = 34;
            this.lblInterCompanyAccountDesc.Text = "_Mellemregningskonto til bogføring af kreditorposteringer fra splitfaktura";
            this.lblInterCompanyAccountDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cboInterCompanyAccount
            // 
            appearance35.BackColor = System.Drawing.SystemColors.Window;
            appearance35.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboInterCompanyAccount.DisplayLayout.Appearance = appearance35;
            this.cboInterCompanyAccount.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboInterCompanyAccount.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance36.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance36.BorderColor = System.Drawing.SystemColors.Window;
            this.cboInterCompanyAccount.DisplayLayout.GroupByBox.Appearance = appearance36;
            appearance37.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboInterCompanyAccount.DisplayLayout.GroupByBox.BandLabelAppearance = appearance37;
            this.cboInterCompanyAccount.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance38.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance38.BackColor2 = System.Drawing.SystemColors.Control;
            appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance38.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboInterCompanyAccount.DisplayLayout.GroupByBox.PromptAppearance = appearance38;
            this.cboInterCompanyAccount.DisplayLayout.MaxColScrollRegions = 1;
            this.cboInterCompanyAccount.DisplayLayout.MaxRowScrollRegions = 1;
            appearance39.BackColor = System.Drawing.SystemColors.Window;
            appearance39.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboInterCompanyAccount.DisplayLayout.Override.ActiveCellAppearance = appearance39;
            appearance40.BackColor = System.Drawing.SystemColors.Highlight;
            appearance40.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboInterCompanyAccount.DisplayLayout.Override.ActiveRowAppearance = appearance40;
            this.cboInterCompanyAccount.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboInterCompanyAccount.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance41.BackColor = System.Drawing.SystemColors.Window;
            this.cboInterCompanyAccount.DisplayLayout.Override.CardAreaAppearance = appearance41;
            appearance42.BorderColor = System.Drawing.Color.Silver;
            appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboInterCompanyAccount.DisplayLayout.Override.CellAppearance = appearance42;
            this.cboInterCompanyAccount.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboInterCompanyAccount.DisplayLayout.Override.CellPadding = 0;
            appearance43.BackColor = System.Drawing.SystemColors.Control;
            appearance43.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance43.BorderColor = System.Drawing.SystemColors.Window;
            this.cboInterCompanyAccount.DisplayLayout.Override.GroupByRowAppearance = appearance43;
            appearance44.TextHAlignAsString = "Left";
            this.cboInterCompanyAccount.DisplayLayout.Override.HeaderAppearance = appearance44;
            this.cboInterCompanyAccount.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboInterCompanyAccount.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance45.BackColor = System.Drawing.SystemColors.Window;
            appearance45.BorderColor = System.Drawing.Color.Silver;
            this.cboInterCompanyAccount.DisplayLayout.Override.RowAppearance = appearance45;
            this.cboInterCompanyAccount.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance46.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboInterCompanyAccount.DisplayLayout.Override.TemplateAddRowAppearance = appearance46;
            this.cboInterCompanyAccount.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboInterCompanyAccount.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred;
            this.cboInterCompanyAccount.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboInterCompanyAccount.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cboInterCompanyAccount.Location = new System.Drawing.Point(126, 3);
            this.cboInterCompanyAccount.Name = "cboInterCompanyAccount";
            this.cboInterCompanyAccount.Size = new System.Drawing.Size(241, 22);
            this.cboInterCompanyAccount.TabIndex = 32;
            // 
            // AddSplitBtn
            // 
            this.AddSplitBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.AddSplitBtn.Location = new System.Drawing.Point(620, 625);
            this.AddSplitBtn.Name = "AddSplitBtn";
            this.AddSplitBtn.Size = new System.Drawing.Size(120, 23);
            this.AddSplitBtn.TabIndex = 4;
            this.AddSplitBtn.Text = "_ADD";
            this.AddSplitBtn.UseVisualStyleBackColor = true;
            this.AddSplitBtn.Click += new System.EventHandler(this.AddSplit_Click_1);
            // 
            // lblInterCompanyAccount
            // 
            this.lblInterCompanyAccount.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.lblInterCompanyAccount.AutoSize = true;
            this.lblInterCompanyAccount.Location = new System.Drawing.Point(3, 3);
            this.lblInterCompanyAccount.Margin = new System.Windows.Forms.Padding(3);
            this.lblInterCompanyAccount.Name = "lblInterCompanyAccount";
            this.lblInterCompanyAccount.Size = new System.Drawing.Size(113, 27);
            this.lblInterCompanyAccount.TabIndex = 33;
            this.lblInterCompanyAccount.Text = "_Mellemregningskonto";
            this.lblInterCompanyAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // TabPayment
            // 
            this.TabPayment.Controls.Add(this.TableLayoutPanel10);
            this.TabPayment.Location = new System.Drawing.Point(4, 22);
            this.TabPayment.Name = "TabPayment";
            this.TabPayment.Padding = new System.Windows.Forms.Padding(3);
            this.TabPayment.Size = new System.Drawing.Size(881, 665);
            this.TabPayment.TabIndex = 5;
            this.TabPayment.Text = "PaymentInformation";
            this.TabPayment.UseVisualStyleBackColor = true;
            // 
            // TableLayoutPanel10
            // 
            this.TableLayoutPanel10.ColumnCount = 3;
            this.TableLayoutPanel10.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120F));
            this.TableLayoutPanel10.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 219F));
            this.TableLayoutPanel10.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel10.Controls.Add(this.lblSWIFT_BIC, 0, 0);
            this.TableLayoutPanel10.Controls.Add(this.lblAccountNumber, 0, 1);
            this.TableLayoutPanel10.Controls.Add(this.txtSWIFT_BIC, 1, 0);
            this.TableLayoutPanel10.Controls.Add(this.txtAccountNumber, 1, 1);
            this.TableLayoutPanel10.Controls.Add(this.lblSwiftDescription, 2, 0);
            this.TableLayoutPanel10.Controls.Add(this.lblAccountNumberDescription, 2, 1);
            this.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel10.Location = new System.Drawing.Point(3, 3);
            this.TableLayoutPanel10.Name = "TableLayoutPanel10";
            this.TableLayoutPanel10.RowCount = 3;
            this.TableLayoutPanel10.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel10.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel10.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel10.Size = new System.Drawing.Size(875, 659);
            this.TableLayoutPanel10.TabIndex = 0;
            // 
            // lblSWIFT_BIC
            // 
            this.lblSWIFT_BIC.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblSWIFT_BIC.AutoSize = true;
            this.lblSWIFT_BIC.Location = new System.Drawing.Point(3, 6);
            this.lblSWIFT_BIC.Name = "lblSWIFT_BIC";
            this.lblSWIFT_BIC.Size = new System.Drawing.Size(34, 13);
            this.lblSWIFT_BIC.TabIndex = 0;
            this.lblSWIFT_BIC.Text = "_swift";
            // 
            // lblAccountNumber
            // 
            this.lblAccountNumber.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAccountNumber.AutoSize = true;
            this.lblAccountNumber.Location = new System.Drawing.Point(3, 32);
            this.lblAccountNumber.Name = "lblAccountNumber";
            this.lblAccountNumber.Size = new System.Drawing.Size(89, 13);
            this.lblAccountNumber.TabIndex = 1;
            this.lblAccountNumber.Text = "_accountNumber";
            // 
            // txtSWIFT_BIC
            // 
            this.txtSWIFT_BIC.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtSWIFT_BIC.Location = new System.Drawing.Point(123, 3);
            this.txtSWIFT_BIC.Name = "txtSWIFT_BIC";
            this.txtSWIFT_BIC.ReadOnly = true;
            this.txtSWIFT_BIC.Size = new System.Drawing.Size(213, 20);
            this.txtSWIFT_BIC.TabIndex = 2;
            // 
            // txtAccountNumber
            // 
            this.txtAccountNumber.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtAccountNumber.Location = new System.Drawing.Point(123, 29);
            this.txtAccountNumber.Name = "txtAccountNumber";
            this.txtAccountNumber.ReadOnly = true;
            this.txtAccountNumber.Size = new System.Drawing.Size(213, 20);
            this.txtAccountNumber.TabIndex = 3;
            // 
            // lblSwiftDescription
            // 
            this.lblSwiftDescription.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblSwiftDescription.AutoSize = true;
            this.lblSwiftDescription.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lblSwiftDescription.Location = new System.Drawing.Point(342, 6);
            this.lblSwiftDescription.Name = "lblSwiftDescription";
            this.lblSwiftDescription.Size = new System.Drawing.Size(163, 13);
            this.lblSwiftDescription.TabIndex = 4;
            this.lblSwiftDescription.Text = "_ifSwiftThenInternationalTransfer";
            // 
            // lblAccountNumberDescription
            // 
            this.lblAccountNumberDescription.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAccountNumberDescription.AutoSize = true;
            this.lblAccountNumberDescription.Location = new System.Drawing.Point(342, 32);
            this.lblAccountNumberDescription.Name = "lblAccountNumberDescription";
            this.lblAccountNumberDescription.Size = new System.Drawing.Size(198, 13);
            this.lblAccountNumberDescription.TabIndex = 5;
            this.lblAccountNumberDescription.Text = "_ifSwiftThenIbanNoElseAccountNumber";
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add(this.TableLayoutPanel1);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Panel1.Location = new System.Drawing.Point(0, 0);
            this.Panel1.Name = "Panel1";
            this.Panel1.Padding = new System.Windows.Forms.Padding(5, 8, 5, 5);
            this.Panel1.Size = new System.Drawing.Size(905, 746);
            this.Panel1.TabIndex = 11;
            // 
            // TableLayoutPanel1
            // 
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 0, 1);
            this.TableLayoutPanel1.Controls.Add(this.MyTab, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 1, 1);
            this.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.Location = new System.Drawing.Point(5, 8);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 2;
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel1.Size = new System.Drawing.Size(895, 733);
            this.TableLayoutPanel1.TabIndex = 13;
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.AutoSize = true;
            this.btnOK.Location = new System.Drawing.Point(755, 700);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 30);
            this.btnOK.TabIndex = 12;
            this.btnOK.Text = "_OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.AutoSize = true;
            this.btnCancel.Location = new System.Drawing.Point(836, 700);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(56, 30);
            this.btnCancel.TabIndex = 11;
            this.btnCancel.Text = "_Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblLogin
            //
            this.lblLogin.AutoSize = true;
            this.lblLogin.Location = new System.Drawing.Point(15, 6);
            this.lblLogin.Margin = new System.Windows.Forms.Padding(3);
            this.lblLogin.Name = "lblLogin";
            this.lblLogin.Size = new System.Drawing.Size(39, 13);
            this.lblLogin.TabIndex = 33;
            this.lblLogin.Text = "_Login";
            this.lblLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cboNextApprover
            //
            appearance47.BackColor = System.Drawing.SystemColors.Window;
            appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboNextApprover.DisplayLayout.Appearance = appearance47;
            this.cboNextApprover.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboNextApprover.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance48.BorderColor = System.Drawing.SystemColors.Window;
            this.cboNextApprover.DisplayLayout.GroupByBox.Appearance = appearance48;
            appearance49.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboNextApprover.DisplayLayout.GroupByBox.BandLabelAppearance = appearance49;
            this.cboNextApprover.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance50.BackColor2 = System.Drawing.SystemColors.Control;
            appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance50.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboNextApprover.DisplayLayout.GroupByBox.PromptAppearance = appearance50;
            this.cboNextApprover.DisplayLayout.MaxColScrollRegions = 1;
            this.cboNextApprover.DisplayLayout.MaxRowScrollRegions = 1;
            appearance51.BackColor = System.Drawing.SystemColors.Window;
            appearance51.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboNextApprover.DisplayLayout.Override.ActiveCellAppearance = appearance51;
            appearance52.BackColor = System.Drawing.SystemColors.Highlight;
            appearance52.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboNextApprover.DisplayLayout.Override.ActiveRowAppearance = appearance52;
            this.cboNextApprover.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboNextApprover.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance53.BackColor = System.Drawing.SystemColors.Window;
            this.cboNextApprover.DisplayLayout.Override.CardAreaAppearance = appearance53;
            appearance54.BorderColor = System.Drawing.Color.Silver;
            appearance54.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboNextApprover.DisplayLayout.Override.CellAppearance = appearance54;
            this.cboNextApprover.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboNextApprover.DisplayLayout.Override.CellPadding = 0;
            appearance55.BackColor = System.Drawing.SystemColors.Control;
            appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance55.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance55.BorderColor = System.Drawing.SystemColors.Window;
            this.cboNextApprover.DisplayLayout.Override.GroupByRowAppearance = appearance55;
            appearance56.TextHAlignAsString = "Left";
            this.cboNextApprover.DisplayLayout.Override.HeaderAppearance = appearance56;
            this.cboNextApprover.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboNextApprover.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance57.BackColor = System.Drawing.SystemColors.Window;
            appearance57.BorderColor = System.Drawing.Color.Silver;
            this.cboNextApprover.DisplayLayout.Override.RowAppearance = appearance57;
            this.cboNextApprover.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance58.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboNextApprover.DisplayLayout.Override.TemplateAddRowAppearance = appearance58;
            this.cboNextApprover.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboNextApprover.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred;
            this.cboNextApprover.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboNextApprover.Location = new System.Drawing.Point(183, 3);
            this.cboNextApprover.Name = "cboNextApprover";
            this.cboNextApprover.Size = new System.Drawing.Size(203, 22);
            this.cboNextApprover.TabIndex = 32;
            // 
            // UltraDataSource1
            // 
            this.UltraDataSource1.Band.Columns.AddRange(new object[] {
            ultraDataColumn1,
            ultraDataColumn2});
            // 
            // chkIsMatch
            // 
            this.chkIsMatch.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.chkIsMatch.AutoSize = true;
            this.chkIsMatch.Location = new System.Drawing.Point(692, 4);
            this.chkIsMatch.Name = "chkIsMatch";
            this.chkIsMatch.Size = new System.Drawing.Size(80, 17);
            this.chkIsMatch.TabIndex = 14;
            this.chkIsMatch.Text = "Bruger Split";
            this.chkIsMatch.UseVisualStyleBackColor = true;
            // 
            // CreditorControl
            //
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.Controls.Add(this.Panel1);
            this.Name = "CreditorControl";
            this.Size = new System.Drawing.Size(905, 746);
            this.GrpCreditor.ResumeLayout(false);
            this.GrpCreditor.PerformLayout();
            this.TableLayoutPanel5.ResumeLayout(false);
            this.TableLayoutPanel5.PerformLayout();
            this.grpAddress.ResumeLayout(false);
            this.grpAddress.PerformLayout();
            this.TableLayoutPanel6.ResumeLayout(false);
            this.TableLayoutPanel6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboCountryCode)).EndInit();
            this.grpContact.ResumeLayout(false);
            this.grpContact.PerformLayout();
            this.TableLayoutPanel7.ResumeLayout(false);
            this.TableLayoutPanel7.PerformLayout();
            this.MyTab.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.TableLayoutPanel9.ResumeLayout(false);
            this.TableLayoutPanel9.PerformLayout();
            this.TableLayoutPanel8.ResumeLayout(false);
            this.TableLayoutPanel8.PerformLayout();
            this.TabInvoices.ResumeLayout(false);
            this.SplitContainer1.Panel1.ResumeLayout(false);
            this.SplitContainer1.Panel2.ResumeLayout(false);
            this.SplitContainer1.Panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).EndInit();
            this.SplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dg)).EndInit();
            this.TabPage2.ResumeLayout(false);
            this.TableLayoutPanel3.ResumeLayout(false);
            this.TableLayoutPanel3.PerformLayout();
            this.TabCustom.ResumeLayout(false);
            this.TabSplit.ResumeLayout(false);
            this.TableLayoutPanel2.ResumeLayout(false);
            this.TableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboInterCompanyAccount)).EndInit();
            this.TabPayment.ResumeLayout(false);
            this.TableLayoutPanel10.ResumeLayout(false);
            this.TableLayoutPanel10.PerformLayout();
            this.Panel1.ResumeLayout(false);
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboNextApprover)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraDataSource1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox GrpCreditor;
        private System.Windows.Forms.TextBox txtName;
        private System.Windows.Forms.Label lblCredNo;
        private System.Windows.Forms.Label lblWebsite;
        private System.Windows.Forms.TextBox txtWebSite;
        private System.Windows.Forms.TextBox txtCVR;
        private System.Windows.Forms.Label lblName;
        private System.Windows.Forms.TextBox txtNo;
        private System.Windows.Forms.Label lblCVR;
        private System.Windows.Forms.GroupBox grpAddress;
        private System.Windows.Forms.TextBox txtPay;
        private System.Windows.Forms.Label lblPayment;
        private System.Windows.Forms.TextBox txtCity;
        private System.Windows.Forms.Label lblCity;
        private System.Windows.Forms.TextBox txtZip;
        private System.Windows.Forms.Label lblZip;
        private System.Windows.Forms.Label lblAddr2;
        private System.Windows.Forms.TextBox txtAdr2;
        private System.Windows.Forms.Label lblAddr1;
        private System.Windows.Forms.TextBox txtAdr1;
        private System.Windows.Forms.TextBox txtPhone;
        private System.Windows.Forms.Label lblPhone;
        private System.Windows.Forms.GroupBox grpContact;
        private System.Windows.Forms.Label lblConName;
        private System.Windows.Forms.TextBox txtConName;
        private System.Windows.Forms.TextBox txtConEmail;
        private System.Windows.Forms.Label lblConEmail;
        private System.Windows.Forms.TextBox txtConPhone;
        private System.Windows.Forms.Label lblConPhone;
        private System.Windows.Forms.TextBox txtNote;
        private System.Windows.Forms.Label lblCurrency;
        private Syveza.BFOnline.Controls.ctrlComboSelectCurrenct CboCur;
        private System.Windows.Forms.Label lblDefUser;
        private Syveza.BFOnline.Controls.ctrlCBOSelectUser cboUser;
        private System.Windows.Forms.TabControl MyTab;
        private System.Windows.Forms.TabPage TabPage1;
        private System.Windows.Forms.TabPage TabPage2;
        private System.Windows.Forms.Panel Panel1;
        private Syveza.BFOnline.Controls.ctrlCBOSelectFlow CboFlow;
        private System.Windows.Forms.Label lblFlow;
        private System.Windows.Forms.TextBox txtInvoiceEmail;
        private System.Windows.Forms.Label lblFlowMail;
        private System.Windows.Forms.Button btnViewFlow;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.TextBox txtDefaultAccount;
        private System.Windows.Forms.Label lblDefaultAccount;
        private System.Windows.Forms.TabPage TabInvoices;
        private System.Windows.Forms.DataGridView dg;
        private System.Windows.Forms.SplitContainer SplitContainer1;
        private Syveza.BFOnline.Controls.ctrldocument ctDocument;
        private System.Windows.Forms.TextBox txtOcrString;
        private System.Windows.Forms.Label lblOcrString;
        private System.Windows.Forms.TabPage TabCustom;
        private System.Windows.Forms.TabPage TabSplit;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        private System.Windows.Forms.Button AddSplitBtn;
        private System.Windows.Forms.Button DeleteSplitBtn;
        private System.Windows.Forms.ListView SplitList_Kreditor;
        private System.Windows.Forms.ColumnHeader BrugerCol;
        private System.Windows.Forms.ColumnHeader FlowCol;
        private System.Windows.Forms.ColumnHeader SplitIdCol;
        private System.Windows.Forms.ColumnHeader Split_ID;
        private System.Windows.Forms.CheckBox IsSplitCheckBox;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboInterCompanyAccount;
        private System.Windows.Forms.Label lblInterCompanyAccountDesc;
        private System.Windows.Forms.Label lblInterCompanyAccount;
        private System.Windows.Forms.Label lblLogin;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboNextApprover;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel3;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel5;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel6;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel7;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel9;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel8;
        private System.Windows.Forms.Label lblCountry;
        private System.Windows.Forms.TextBox txtCountry;
        private System.Windows.Forms.Label lblCountryCode;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboCountryCode;
        private Infragistics.Win.UltraWinDataSource.UltraDataSource UltraDataSource1;
        private System.Windows.Forms.TabPage TabPayment;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel10;
        private System.Windows.Forms.Label lblSWIFT_BIC;
        private System.Windows.Forms.Label lblAccountNumber;
        private System.Windows.Forms.TextBox txtSWIFT_BIC;
        private System.Windows.Forms.TextBox txtAccountNumber;
        private System.Windows.Forms.Label lblSwiftDescription;
        private System.Windows.Forms.Label lblAccountNumberDescription;
        private SyveZa.BatchFlow4.Controls.VendorCustomFields.CtrlVendorCustomFields customFields;
        private System.Windows.Forms.CheckBox chkIsMatch;
    }
}
