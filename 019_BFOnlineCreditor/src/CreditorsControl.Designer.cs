namespace BFOnline.Creditor
{
    partial class CreditorsControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ToolStrip1 = new System.Windows.Forms.ToolStrip();
            this.btnUpdate = new System.Windows.Forms.ToolStripButton();
            this.BtnAdd = new System.Windows.Forms.ToolStripButton();
            this.btnEdit = new System.Windows.Forms.ToolStripButton();
            this.btnDelete = new System.Windows.Forms.ToolStripButton();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colid = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCreditorNumber = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCVR = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAddress1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAddress2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colZipCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCity = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCountry = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCountryCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colPhoneNumber = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colPaymentDays = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCurrencyCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colIsSplit = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colIntercompanyAccount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colRisikaAssessment = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSplitInvoice_Use = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSplitInvoice_FinanceAccount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colRisk = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colNote = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colContactName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colContactEmail = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colContactPhone = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colWebSite = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAccountNumber = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSWIFT_BIC = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colOCRString = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colFlowProfileId = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colInvoiceEmail = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDefaultUserName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colOIONotificationSend = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colImportKey = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDefaultAccount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate9 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDate10 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol9 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBol10 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt9 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTxt10 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.toolTipController1 = new DevExpress.Utils.ToolTipController(this.components);
            this.creditorInfoBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.ToolStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.creditorInfoBindingSource)).BeginInit();
            this.SuspendLayout();
            this.ToolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.btnUpdate,
            this.BtnAdd,
            this.btnEdit,
            this.btnDelete});
            this.ToolStrip1.Location = new System.Drawing.Point(0, 0);
            this.ToolStrip1.Name = "ToolStrip1";
            this.ToolStrip1.Size = new System.Drawing.Size(408, 25);
            this.ToolStrip1.TabIndex = 0;
            this.ToolStrip1.Text = "ToolStrip1";
            this.btnUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.btnUpdate.Image = global::BFOnline.Creditor.Properties.Resources.RepeatHS;
            this.btnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new System.Drawing.Size(23, 22);
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            this.BtnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.BtnAdd.Image = global::BFOnline.Creditor.Properties.Resources.AddTableHS;
            this.BtnAdd.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.BtnAdd.Name = "BtnAdd";
            this.BtnAdd.Size = new System.Drawing.Size(23, 22);
            this.BtnAdd.Text = "ToolStripButton1";
            this.BtnAdd.Click += new System.EventHandler(this.BtnAdd_Click);
            this.btnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.btnEdit.Image = global::BFOnline.Creditor.Properties.Resources.EditTableHS;
            this.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Size = new System.Drawing.Size(23, 22);
            this.btnEdit.Text = "ToolStripButton1";
            this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
            this.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.btnDelete.Image = global::BFOnline.Creditor.Properties.Resources.DeleteHS;
            this.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(23, 22);
            this.btnDelete.Text = "btnDelete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            this.gridControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gridControl1.Location = new System.Drawing.Point(3, 28);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(402, 168);
            this.gridControl1.TabIndex = 1;
            this.gridControl1.ToolTipController = this.toolTipController1;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            this.gridControl1.Layout += new System.Windows.Forms.LayoutEventHandler(this.gridControl1_Layout);
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colid,
            this.colName,
            this.colCreditorNumber,
            this.colCVR,
            this.colAddress1,
            this.colAddress2,
            this.colZipCode,
            this.colCity,
            this.colCountry,
            this.colCountryCode,
            this.colPhoneNumber,
            this.colPaymentDays,
            this.colCurrencyCode,
            this.colIsSplit,
            this.colIntercompanyAccount,
            this.colRisikaAssessment,
            this.colSplitInvoice_Use,
            this.colSplitInvoice_FinanceAccount,
            this.colRisk,
            this.colNote,
            this.colContactName,
            this.colContactEmail,
            this.colContactPhone,
            this.colWebSite,
            this.colAccountNumber,
            this.colSWIFT_BIC,
            this.colOCRString,
            this.colFlowProfileId,
            this.colInvoiceEmail,
            this.colDefaultUserName,
            this.colOIONotificationSend,
            this.colImportKey,
            this.colDefaultAccount,
            this.colDate1,
            this.colDate2,
            this.colDate3,
            this.colDate4,
            this.colDate5,
            this.colDate6,
            this.colDate7,
            this.colDate8,
            this.colDate9,
            this.colDate10,
            this.colBol1,
            this.colBol2,
            this.colBol3,
            this.colBol4,
            this.colBol5,
            this.colBol6,
            this.colBol7,
            this.colBol8,
            this.colBol9,
            this.colBol10,
            this.colTxt1,
            this.colTxt2,
            this.colTxt3,
            this.colTxt4,
            this.colTxt5,
            this.colTxt6,
            this.colTxt7,
            this.colTxt8,
            this.colTxt9,
            this.colTxt10});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsCustomization.AllowFilter = false;
            this.gridView1.OptionsDetail.EnableDetailToolTip = true;
            this.gridView1.OptionsFind.AlwaysVisible = true;
            this.gridView1.OptionsFind.FindDelay = 100;
            this.gridView1.OptionsFind.FindFilterColumns = "Name;CVR;CreditorNumber";
            this.gridView1.OptionsFind.FindMode = DevExpress.XtraEditors.FindMode.Always;
            this.gridView1.OptionsFind.FindNullPrompt = "";
            this.gridView1.OptionsFind.ShowFindButton = false;
            this.gridView1.OptionsMenu.EnableColumnMenu = false;
            this.gridView1.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridView1.OptionsView.BestFitMaxRowCount = 11;
            this.gridView1.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.OptionsView.WaitAnimationOptions = DevExpress.XtraEditors.WaitAnimationOptions.Panel;
            this.gridView1.RowHeight = 21;
            this.gridView1.CustomDrawCell += new DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventHandler(this.gridView1_CustomDrawCell);
            this.gridView1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gridView1_KeyDown);
            this.gridView1.DoubleClick += new System.EventHandler(this.gridView1_DoubleClick);
            this.colid.FieldName = "id";
            this.colid.Name = "colid";
            this.colid.Visible = true;
            this.colid.VisibleIndex = 0;
            this.colName.FieldName = "Name";
            this.colName.Name = "colName";
            this.colName.Visible = true;
            this.colName.VisibleIndex = 1;
            this.colCreditorNumber.FieldName = "CreditorNumber";
            this.colCreditorNumber.Name = "colCreditorNumber";
            this.colCreditorNumber.Visible = true;
            this.colCreditorNumber.VisibleIndex = 2;
            this.colCVR.FieldName = "CVR";
            this.colCVR.Name = "colCVR";
            this.colCVR.Visible = true;
            this.colCVR.VisibleIndex = 3;
            this.colAddress1.FieldName = "Address1";
            this.colAddress1.Name = "colAddress1";
            this.colAddress1.Visible = true;
            this.colAddress1.VisibleIndex = 4;
            this.colAddress2.FieldName = "Address2";
            this.colAddress2.Name = "colAddress2";
            this.colAddress2.Visible = true;
            this.colAddress2.VisibleIndex = 5;
            this.colZipCode.FieldName = "ZipCode";
            this.colZipCode.Name = "colZipCode";
            this.colZipCode.Visible = true;
            this.colZipCode.VisibleIndex = 6;
            this.colCity.FieldName = "City";
            this.colCity.Name = "colCity";
            this.colCity.Visible = true;
            this.colCity.VisibleIndex = 7;
            this.colCountry.FieldName = "Country";
            this.colCountry.Name = "colCountry";
            this.colCountry.Visible = true;
            this.colCountry.VisibleIndex = 8;
            this.colCountryCode.FieldName = "CountryCode";
            this.colCountryCode.Name = "colCountryCode";
            this.colCountryCode.Visible = true;
            this.colCountryCode.VisibleIndex = 9;
            this.colPhoneNumber.FieldName = "PhoneNumber";
            this.colPhoneNumber.Name = "colPhoneNumber";
            this.colPhoneNumber.Visible = true;
            this.colPhoneNumber.VisibleIndex = 10;
            this.colPaymentDays.FieldName = "PaymentDays";
            this.colPaymentDays.Name = "colPaymentDays";
            this.colPaymentDays.Visible = true;
            this.colPaymentDays.VisibleIndex = 11;
            this.colCurrencyCode.FieldName = "CurrencyCode";
            this.colCurrencyCode.Name = "colCurrencyCode";
            this.colCurrencyCode.Visible = true;
            this.colCurrencyCode.VisibleIndex = 12;
            this.colIsSplit.FieldName = "IsSplit";
            this.colIsSplit.Name = "colIsSplit";
            this.colIsSplit.Visible = true;
            this.colIsSplit.VisibleIndex = 13;
            this.colIntercompanyAccount.FieldName = "IntercompanyAccount";
            this.colIntercompanyAccount.Name = "colIntercompanyAccount";
            this.colIntercompanyAccount.Visible = true;
            this.colIntercompanyAccount.VisibleIndex = 14;
            this.colRisikaAssessment.FieldName = "RisikaAssessment";
            this.colRisikaAssessment.Name = "colRisikaAssessment";
            this.colRisikaAssessment.Visible = true;
            this.colRisikaAssessment.VisibleIndex = 15;
            this.colSplitInvoice_Use.FieldName = "SplitInvoice_Use";
            this.colSplitInvoice_Use.Name = "colSplitInvoice_Use";
            this.colSplitInvoice_Use.Visible = true;
            this.colSplitInvoice_Use.VisibleIndex = 16;
            this.colSplitInvoice_FinanceAccount.FieldName = "SplitInvoice_FinanceAccount";
            this.colSplitInvoice_FinanceAccount.Name = "colSplitInvoice_FinanceAccount";
            this.colSplitInvoice_FinanceAccount.Visible = true;
            this.colSplitInvoice_FinanceAccount.VisibleIndex = 17;
            this.colRisk.FieldName = "Risk";
            this.colRisk.Name = "colRisk";
            this.colRisk.OptionsColumn.AllowEdit = false;
            this.colRisk.OptionsColumn.AllowFocus = false;
            this.colRisk.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False;
            this.colRisk.OptionsColumn.AllowShowHide = false;
            this.colRisk.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
            this.colRisk.OptionsColumn.Printable = DevExpress.Utils.DefaultBoolean.False;
            this.colRisk.OptionsColumn.ReadOnly = true;
            this.colRisk.Visible = true;
            this.colRisk.VisibleIndex = 18;
            this.colNote.FieldName = "Note";
            this.colNote.Name = "colNote";
            this.colNote.Visible = true;
            this.colNote.VisibleIndex = 19;
            this.colContactName.FieldName = "ContactName";
            this.colContactName.Name = "colContactName";
            this.colContactName.Visible = true;
            this.colContactName.VisibleIndex = 20;
            this.colContactEmail.FieldName = "ContactEmail";
            this.colContactEmail.Name = "colContactEmail";
            this.colContactEmail.Visible = true;
            this.colContactEmail.VisibleIndex = 21;
            this.colContactPhone.FieldName = "ContactPhone";
            this.colContactPhone.Name = "colContactPhone";
            this.colContactPhone.Visible = true;
            this.colContactPhone.VisibleIndex = 22;
            this.colWebSite.FieldName = "WebSite";
            this.colWebSite.Name = "colWebSite";
            this.colWebSite.Visible = true;
            this.colWebSite.VisibleIndex = 23;
            this.colAccountNumber.FieldName = "AccountNumber";
            this.colAccountNumber.Name = "colAccountNumber";
            this.colAccountNumber.Visible = true;
            this.colAccountNumber.VisibleIndex = 24;
            this.colSWIFT_BIC.FieldName = "SWIFT_BIC";
            this.colSWIFT_BIC.Name = "colSWIFT_BIC";
            this.colSWIFT_BIC.Visible = true;
            this.colSWIFT_BIC.VisibleIndex = 25;
            this.colOCRString.FieldName = "OCRString";
            this.colOCRString.Name = "colOCRString";
            this.colOCRString.Visible = true;
            this.colOCRString.VisibleIndex = 26;
            this.colFlowProfileId.FieldName = "FlowProfileId";
            this.colFlowProfileId.Name = "colFlowProfileId";
            this.colFlowProfileId.Visible = true;
            this.colFlowProfileId.VisibleIndex = 27;
            this.colInvoiceEmail.FieldName = "InvoiceEmail";
            this.colInvoiceEmail.Name = "colInvoiceEmail";
            this.colInvoiceEmail.Visible = true;
            this.colInvoiceEmail.VisibleIndex = 28;
            this.colDefaultUserName.FieldName = "DefaultUserName";
            this.colDefaultUserName.Name = "colDefaultUserName";
            this.colDefaultUserName.Visible = true;
            this.colDefaultUserName.VisibleIndex = 29;
            this.colOIONotificationSend.FieldName = "OIONotificationSend";
            this.colOIONotificationSend.Name = "colOIONotificationSend";
            this.colOIONotificationSend.Visible = true;
            this.colOIONotificationSend.VisibleIndex = 30;
            this.colImportKey.FieldName = "ImportKey";
            this.colImportKey.Name = "colImportKey";
            this.colImportKey.Visible = true;
            this.colImportKey.VisibleIndex = 31;
            this.colDefaultAccount.FieldName = "DefaultAccount";
            this.colDefaultAccount.Name = "colDefaultAccount";
            this.colDefaultAccount.Visible = true;
            this.colDefaultAccount.VisibleIndex = 32;
            this.colDate1.FieldName = "Date1";
            this.colDate1.Name = "colDate1";
            this.colDate1.Visible = true;
            this.colDate1.VisibleIndex = 33;
            this.colDate2.FieldName = "Date2";
            this.colDate2.Name = "colDate2";
            this.colDate2.Visible = true;
            this.colDate2.VisibleIndex = 34;
            this.colDate3.FieldName = "Date3";
            this.colDate3.Name = "colDate3";
            this.colDate3.Visible = true;
            this.colDate3.VisibleIndex = 35;
            this.colDate4.FieldName = "Date4";
            this.colDate4.Name = "colDate4";
            this.colDate4.Visible = true;
            this.colDate4.VisibleIndex = 36;
            this.colDate5.FieldName = "Date5";
            this.colDate5.Name = "colDate5";
            this.colDate5.Visible = true;
            this.colDate5.VisibleIndex = 37;
            this.colDate6.FieldName = "Date6";
            this.colDate6.Name = "colDate6";
            this.colDate6.Visible = true;
            this.colDate6.VisibleIndex = 38;
            this.colDate7.FieldName = "Date7";
            this.colDate7.Name = "colDate7";
            this.colDate7.Visible = true;
            this.colDate7.VisibleIndex = 39;
            this.colDate8.FieldName = "Date8";
            this.colDate8.Name = "colDate8";
            this.colDate8.Visible = true;
            this.colDate8.VisibleIndex = 40;
            this.colDate9.FieldName = "Date9";
            this.colDate9.Name = "colDate9";
            this.colDate9.Visible = true;
            this.colDate9.VisibleIndex = 41;
            this.colDate10.FieldName = "Date10";
            this.colDate10.Name = "colDate10";
            this.colDate10.Visible = true;
            this.colDate10.VisibleIndex = 42;
            this.colBol1.FieldName = "Bol1";
            this.colBol1.Name = "colBol1";
            this.colBol1.Visible = true;
            this.colBol1.VisibleIndex = 43;
            this.colBol2.FieldName = "Bol2";
            this.colBol2.Name = "colBol2";
            this.colBol2.Visible = true;
            this.colBol2.VisibleIndex = 44;
            this.colBol3.FieldName = "Bol3";
            this.colBol3.Name = "colBol3";
            this.colBol3.Visible = true;
            this.colBol3.VisibleIndex = 45;
            this.colBol4.FieldName = "Bol4";
            this.colBol4.Name = "colBol4";
            this.colBol4.Visible = true;
            this.colBol4.VisibleIndex = 46;
            this.colBol5.FieldName = "Bol5";
            this.colBol5.Name = "colBol5";
            this.colBol5.Visible = true;
            this.colBol5.VisibleIndex = 47;
            this.colBol6.FieldName = "Bol6";
            this.colBol6.Name = "colBol6";
            this.colBol6.Visible = true;
            this.colBol6.VisibleIndex = 48;
            this.colBol7.FieldName = "Bol7";
            this.colBol7.Name = "colBol7";
            this.colBol7.Visible = true;
            this.colBol7.VisibleIndex = 49;
            this.colBol8.FieldName = "Bol8";
            this.colBol8.Name = "colBol8";
            this.colBol8.Visible = true;
            this.colBol8.VisibleIndex = 50;
            this.colBol9.FieldName = "Bol9";
            this.colBol9.Name = "colBol9";
            this.colBol9.Visible = true;
            this.colBol9.VisibleIndex = 51;
            this.colBol10.FieldName = "Bol10";
            this.colBol10.Name = "colBol10";
            this.colBol10.Visible = true;
            this.colBol10.VisibleIndex = 52;
            this.colTxt1.FieldName = "Txt1";
            this.colTxt1.Name = "colTxt1";
            this.colTxt1.Visible = true;
            this.colTxt1.VisibleIndex = 53;
            this.colTxt2.FieldName = "Txt2";
            this.colTxt2.Name = "colTxt2";
            this.colTxt2.Visible = true;
            this.colTxt2.VisibleIndex = 54;
            this.colTxt3.FieldName = "Txt3";
            this.colTxt3.Name = "colTxt3";
            this.colTxt3.Visible = true;
            this.colTxt3.VisibleIndex = 55;
            this.colTxt4.FieldName = "Txt4";
            this.colTxt4.Name = "colTxt4";
            this.colTxt4.Visible = true;
            this.colTxt4.VisibleIndex = 56;
            this.colTxt5.FieldName = "Txt5";
            this.colTxt5.Name = "colTxt5";
            this.colTxt5.Visible = true;
            this.colTxt5.VisibleIndex = 57;
            this.colTxt6.FieldName = "Txt6";
            this.colTxt6.Name = "colTxt6";
            this.colTxt6.Visible = true;
            this.colTxt6.VisibleIndex = 58;
            this.colTxt7.FieldName = "Txt7";
            this.colTxt7.Name = "colTxt7";
            this.colTxt7.Visible = true;
            this.colTxt7.VisibleIndex = 59;
            this.colTxt8.FieldName = "Txt8";
            this.colTxt8.Name = "colTxt8";
            this.colTxt8.Visible = true;
            this.colTxt8.VisibleIndex = 60;
            this.colTxt9.FieldName = "Txt9";
            this.colTxt9.Name = "colTxt9";
            this.colTxt9.Visible = true;
            this.colTxt9.VisibleIndex = 61;
            this.colTxt10.FieldName = "Txt10";
            this.colTxt10.Name = "colTxt10";
            this.colTxt10.Visible = true;
            this.colTxt10.VisibleIndex = 62;
            this.toolTipController1.GetActiveObjectInfo += new DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventHandler(this.toolTipController1_GetActiveObjectInfo);
            this.creditorInfoBindingSource.DataSource = typeof(Syveza.BFOnline.Library.DTO.CreditorInfo);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.ToolStrip1);
            this.Name = "CreditorsControl";
            this.Size = new System.Drawing.Size(408, 224);
            this.ToolStrip1.ResumeLayout(false);
            this.ToolStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.creditorInfoBindingSource)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.ToolStrip ToolStrip1;
        private System.Windows.Forms.ToolStripButton BtnAdd;
        private System.Windows.Forms.ToolStripButton btnEdit;
        private System.Windows.Forms.ToolStripButton btnUpdate;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn colid;
        private DevExpress.XtraGrid.Columns.GridColumn colName;
        private DevExpress.XtraGrid.Columns.GridColumn colCreditorNumber;
        private DevExpress.XtraGrid.Columns.GridColumn colCVR;
        private DevExpress.XtraGrid.Columns.GridColumn colAddress1;
        private DevExpress.XtraGrid.Columns.GridColumn colAddress2;
        private DevExpress.XtraGrid.Columns.GridColumn colZipCode;
        private DevExpress.XtraGrid.Columns.GridColumn colCity;
        private DevExpress.XtraGrid.Columns.GridColumn colCountry;
        private DevExpress.XtraGrid.Columns.GridColumn colCountryCode;
        private DevExpress.XtraGrid.Columns.GridColumn colPhoneNumber;
        private DevExpress.XtraGrid.Columns.GridColumn colPaymentDays;
        private DevExpress.XtraGrid.Columns.GridColumn colCurrencyCode;
        private DevExpress.XtraGrid.Columns.GridColumn colIsSplit;
        private DevExpress.XtraGrid.Columns.GridColumn colIntercompanyAccount;
        private DevExpress.XtraGrid.Columns.GridColumn colRisikaAssessment;
        private DevExpress.XtraGrid.Columns.GridColumn colSplitInvoice_Use;
        private DevExpress.XtraGrid.Columns.GridColumn colSplitInvoice_FinanceAccount;
        private DevExpress.XtraGrid.Columns.GridColumn colRisk;
        private DevExpress.XtraGrid.Columns.GridColumn colNote;
        private DevExpress.XtraGrid.Columns.GridColumn colContactName;
        private DevExpress.XtraGrid.Columns.GridColumn colContactEmail;
        private DevExpress.XtraGrid.Columns.GridColumn colContactPhone;
        private DevExpress.XtraGrid.Columns.GridColumn colWebSite;
        private DevExpress.XtraGrid.Columns.GridColumn colAccountNumber;
        private DevExpress.XtraGrid.Columns.GridColumn colSWIFT_BIC;
        private DevExpress.XtraGrid.Columns.GridColumn colOCRString;
        private DevExpress.XtraGrid.Columns.GridColumn colFlowProfileId;
        private DevExpress.XtraGrid.Columns.GridColumn colInvoiceEmail;
        private DevExpress.XtraGrid.Columns.GridColumn colDefaultUserName;
        private DevExpress.XtraGrid.Columns.GridColumn colOIONotificationSend;
        private DevExpress.XtraGrid.Columns.GridColumn colImportKey;
        private DevExpress.XtraGrid.Columns.GridColumn colDefaultAccount;
        private DevExpress.XtraGrid.Columns.GridColumn colDate1;
        private DevExpress.XtraGrid.Columns.GridColumn colDate2;
        private DevExpress.XtraGrid.Columns.GridColumn colDate3;
        private DevExpress.XtraGrid.Columns.GridColumn colDate4;
        private DevExpress.XtraGrid.Columns.GridColumn colDate5;
        private DevExpress.XtraGrid.Columns.GridColumn colDate6;
        private DevExpress.XtraGrid.Columns.GridColumn colDate7;
        private DevExpress.XtraGrid.Columns.GridColumn colDate8;
        private DevExpress.XtraGrid.Columns.GridColumn colDate9;
        private DevExpress.XtraGrid.Columns.GridColumn colDate10;
        private DevExpress.XtraGrid.Columns.GridColumn colBol1;
        private DevExpress.XtraGrid.Columns.GridColumn colBol2;
        private DevExpress.XtraGrid.Columns.GridColumn colBol3;
        private DevExpress.XtraGrid.Columns.GridColumn colBol4;
        private DevExpress.XtraGrid.Columns.GridColumn colBol5;
        private DevExpress.XtraGrid.Columns.GridColumn colBol6;
        private DevExpress.XtraGrid.Columns.GridColumn colBol7;
        private DevExpress.XtraGrid.Columns.GridColumn colBol8;
        private DevExpress.XtraGrid.Columns.GridColumn colBol9;
        private DevExpress.XtraGrid.Columns.GridColumn colBol10;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt1;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt2;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt3;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt4;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt5;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt6;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt7;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt8;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt9;
        private DevExpress.XtraGrid.Columns.GridColumn colTxt10;
        private System.Windows.Forms.BindingSource creditorInfoBindingSource;
        private DevExpress.Utils.ToolTipController toolTipController1;
        private System.Windows.Forms.ToolStripButton btnDelete;
    }
}
