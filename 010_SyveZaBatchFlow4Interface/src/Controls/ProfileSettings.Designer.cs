namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class ProfileSettings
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
            DevExpress.XtraLayout.ColumnDefinition columnDefinition1 = new DevExpress.XtraLayout.ColumnDefinition();
            DevExpress.XtraLayout.ColumnDefinition columnDefinition2 = new DevExpress.XtraLayout.ColumnDefinition();
            DevExpress.XtraLayout.ColumnDefinition columnDefinition3 = new DevExpress.XtraLayout.ColumnDefinition();
            DevExpress.XtraLayout.ColumnDefinition columnDefinition4 = new DevExpress.XtraLayout.ColumnDefinition();
            DevExpress.XtraLayout.ColumnDefinition columnDefinition5 = new DevExpress.XtraLayout.ColumnDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition1 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition2 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition3 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition4 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition5 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition6 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition7 = new DevExpress.XtraLayout.RowDefinition();
            DevExpress.XtraLayout.RowDefinition rowDefinition8 = new DevExpress.XtraLayout.RowDefinition();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.layoutControl3 = new DevExpress.XtraLayout.LayoutControl();
            this.btnSaveChanges = new DevExpress.XtraEditors.SimpleButton();
            this.useOutOfOffice = new DevExpress.XtraEditors.ToggleSwitch();
            this.dateEdit2 = new DevExpress.XtraEditors.DateEdit();
            this.dateEdit1 = new DevExpress.XtraEditors.DateEdit();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.radioGroup1 = new DevExpress.XtraEditors.RadioGroup();
            this.layoutControlGroup2 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem3 = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblStartTime = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblEndTime = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblSelectOutOfOffice = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem10 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem5 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem6 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem12 = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblOutOfOffice = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem4 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControl2 = new DevExpress.XtraLayout.LayoutControl();
            this.btnEditPhoneNumber = new DevExpress.XtraEditors.SimpleButton();
            this.btnSavePassword = new DevExpress.XtraEditors.SimpleButton();
            this.txtConfirmPassword = new DevExpress.XtraEditors.TextEdit();
            this.txtFullName = new DevExpress.XtraEditors.TextEdit();
            this.txtEmail = new DevExpress.XtraEditors.TextEdit();
            this.txtCurrentPassword = new DevExpress.XtraEditors.TextEdit();
            this.txtNewPassword = new DevExpress.XtraEditors.TextEdit();
            this.txtLogin = new DevExpress.XtraEditors.TextEdit();
            this.lookupLanguage = new DevExpress.XtraEditors.LookUpEdit();
            this.bindingLanguages = new System.Windows.Forms.BindingSource(this.components);
            this.txtAdLogin = new DevExpress.XtraEditors.TextEdit();
            this.txtCarRegNo = new DevExpress.XtraEditors.TextEdit();
            this.txtPhoneNumber = new DevExpress.XtraEditors.TextEdit();
            this.layoutControlItem11 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutFullName = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutEmail = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutCurrentPassword = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutNewPassword = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblProfile = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblSecurity = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblChangePassword = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutSavePassword = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutConfirmPassword = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutLogin = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutLanguage = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblLanguage = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutAdLogin = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutCarRegNo = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutPhoneNumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutEditPhoneButton = new DevExpress.XtraLayout.LayoutControlItem();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
            this.simpleSeparator1 = new DevExpress.XtraLayout.SimpleSeparator();
            this.timeSpanChartRangeControlClient1 = new DevExpress.XtraEditors.TimeSpanChartRangeControlClient();
            this.hyperlinkNewsletter = new DevExpress.XtraEditors.HyperlinkLabelControl();
            this.layoutNewsletterButton = new DevExpress.XtraLayout.LayoutControlItem();
            this.outOfOfficeControl1 = new OutOfOfficeControl();
            this.layoutControlItem9 = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl3)).BeginInit();
            this.layoutControl3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.useOutOfOffice.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit2.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit2.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit1.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radioGroup1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStartTime)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblEndTime)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSelectOutOfOffice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOutOfOffice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).BeginInit();
            this.layoutControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtConfirmPassword.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFullName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCurrentPassword.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNewPassword.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLogin.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lookupLanguage.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingLanguages)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAdLogin.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCarRegNo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPhoneNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutFullName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCurrentPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutNewPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProfile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSecurity)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblChangePassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSavePassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutConfirmPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLogin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLanguage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLanguage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAdLogin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCarRegNo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutPhoneNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEditPhoneButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.simpleSeparator1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.timeSpanChartRangeControlClient1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutNewsletterButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem9)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.layoutControl3);
            this.layoutControl1.Controls.Add(this.layoutControl2);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1018, 321, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(1191, 609);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // layoutControl3
            // 
            this.layoutControl3.AllowCustomization = false;
            this.layoutControl3.Controls.Add(this.btnSaveChanges);
            this.layoutControl3.Controls.Add(this.useOutOfOffice);
            this.layoutControl3.Controls.Add(this.dateEdit2);
            this.layoutControl3.Controls.Add(this.dateEdit1);
            this.layoutControl3.Controls.Add(this.btnClose);
            this.layoutControl3.Controls.Add(this.outOfOfficeControl1);
            this.layoutControl3.Controls.Add(this.radioGroup1);
            this.layoutControl3.Location = new System.Drawing.Point(456, 5);
            this.layoutControl3.Name = "layoutControl3";
            this.layoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1005, 446, 650, 400);
            this.layoutControl3.Root = this.layoutControlGroup2;
            this.layoutControl3.Size = new System.Drawing.Size(713, 619);
            this.layoutControl3.TabIndex = 5;
            this.layoutControl3.Text = "layoutControl3";
            // 
            // btnSaveChanges
            // 
            this.btnSaveChanges.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(196)))), ((int)(((byte)(213)))), ((int)(((byte)(0)))));
            this.btnSaveChanges.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 10F, System.Drawing.FontStyle.Bold);
            this.btnSaveChanges.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold;
            this.btnSaveChanges.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnSaveChanges.Appearance.Options.UseBackColor = true;
            this.btnSaveChanges.Appearance.Options.UseFont = true;
            this.btnSaveChanges.Appearance.Options.UseForeColor = true;
            this.btnSaveChanges.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnSaveChanges.Location = new System.Drawing.Point(536, 565);
            this.btnSaveChanges.MaximumSize = new System.Drawing.Size(165, 0);
            this.btnSaveChanges.MinimumSize = new System.Drawing.Size(165, 0);
            this.btnSaveChanges.Name = "btnSaveChanges";
            this.btnSaveChanges.Padding = new System.Windows.Forms.Padding(10);
            this.btnSaveChanges.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnSaveChanges.Size = new System.Drawing.Size(165, 42);
            this.btnSaveChanges.StyleController = this.layoutControl3;
            this.btnSaveChanges.TabIndex = 18;
            this.btnSaveChanges.Text = "Gem ændringer";
            this.btnSaveChanges.Click += new System.EventHandler(this.btnSaveChanges_Click);
            // 
            // useOutOfOffice
            // 
            this.useOutOfOffice.Location = new System.Drawing.Point(12, 55);
            this.useOutOfOffice.Name = "useOutOfOffice";
            this.useOutOfOffice.Properties.AllowFocused = false;
            this.useOutOfOffice.Properties.AppearanceFocused.BorderColor = System.Drawing.Color.Transparent;
            this.useOutOfOffice.Properties.AppearanceFocused.Options.UseBorderColor = true;
            this.useOutOfOffice.Properties.NullText = "Brug stedfortræder";
            this.useOutOfOffice.Properties.OffText = "Brug stedfortræder";
            this.useOutOfOffice.Properties.OnText = "Brug stedfortræder";
            this.useOutOfOffice.Properties.Toggled += new System.EventHandler(this.toggleSwitch1_Properties_Toggled);
            this.useOutOfOffice.Size = new System.Drawing.Size(155, 19);
            this.useOutOfOffice.StyleController = this.layoutControl3;
            this.useOutOfOffice.TabIndex = 20;
            // 
            // dateEdit2
            // 
            this.dateEdit2.EditValue = null;
            this.dateEdit2.Location = new System.Drawing.Point(171, 162);
            this.dateEdit2.MaximumSize = new System.Drawing.Size(0, 20);
            this.dateEdit2.Name = "dateEdit2";
            this.dateEdit2.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dateEdit2.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dateEdit2.Size = new System.Drawing.Size(131, 20);
            this.dateEdit2.StyleController = this.layoutControl3;
            this.dateEdit2.TabIndex = 14;
            this.dateEdit2.Enter += new System.EventHandler(this.dateEdit2_Enter);
            // 
            // dateEdit1
            // 
            this.dateEdit1.EditValue = null;
            this.dateEdit1.Location = new System.Drawing.Point(171, 138);
            this.dateEdit1.MaximumSize = new System.Drawing.Size(0, 20);
            this.dateEdit1.Name = "dateEdit1";
            this.dateEdit1.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dateEdit1.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dateEdit1.Size = new System.Drawing.Size(131, 20);
            this.dateEdit1.StyleController = this.layoutControl3;
            this.dateEdit1.TabIndex = 13;
            this.dateEdit1.Leave += new System.EventHandler(this.dateEdit1_Leave);
            // 
            // btnClose
            // 
            this.btnClose.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnClose.AppearanceHovered.Options.UseBackColor = true;
            this.btnClose.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnClose.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.close_window_grey;
            this.btnClose.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnClose.Location = new System.Drawing.Point(660, 12);
            this.btnClose.MaximumSize = new System.Drawing.Size(35, 35);
            this.btnClose.Name = "btnClose";
            this.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnClose.Size = new System.Drawing.Size(35, 35);
            this.btnClose.StyleController = this.layoutControl3;
            this.btnClose.TabIndex = 12;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // radioGroup1
            // 
            this.radioGroup1.Location = new System.Drawing.Point(12, 78);
            this.radioGroup1.MaximumSize = new System.Drawing.Size(0, 56);
            this.radioGroup1.Name = "radioGroup1";
            this.radioGroup1.Properties.AllowFocused = false;
            this.radioGroup1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.radioGroup1.Properties.Appearance.Options.UseBackColor = true;
            this.radioGroup1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.radioGroup1.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem("unlimied", "Ubegrænset periode", true, "unlimited", "unlimited"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem("interval", "Tidsinterval", true, "interval", "interval")});
            this.radioGroup1.Properties.EditValueChanged += new System.EventHandler(this.radioGroup1_Properties_EditValueChanged);
            this.radioGroup1.Size = new System.Drawing.Size(155, 56);
            this.radioGroup1.StyleController = this.layoutControl3;
            this.radioGroup1.TabIndex = 6;
            // 
            // layoutControlGroup2
            // 
            this.layoutControlGroup2.AllowCustomizeChildren = false;
            this.layoutControlGroup2.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.layoutControlGroup2.AppearanceGroup.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.layoutControlGroup2.AppearanceGroup.Options.UseBackColor = true;
            this.layoutControlGroup2.AppearanceGroup.Options.UseFont = true;
            this.layoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup2.GroupBordersVisible = false;
            this.layoutControlGroup2.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem3,
            this.lblStartTime,
            this.lblEndTime,
            this.lblSelectOutOfOffice,
            this.layoutControlItem9,
            this.layoutControlItem10,
            this.layoutControlItem5,
            this.layoutControlItem6,
            this.layoutControlItem12,
            this.lblOutOfOffice,
            this.layoutControlItem4});
            this.layoutControlGroup2.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table;
            this.layoutControlGroup2.Name = "Root";
            columnDefinition1.SizeType = System.Windows.Forms.SizeType.Percent;
            columnDefinition1.Width = 100D;
            columnDefinition2.SizeType = System.Windows.Forms.SizeType.Absolute;
            columnDefinition2.Width = 135D;
            columnDefinition3.SizeType = System.Windows.Forms.SizeType.Absolute;
            columnDefinition3.Width = 98D;
            columnDefinition4.SizeType = System.Windows.Forms.SizeType.AutoSize;
            columnDefinition4.Width = 132D;
            columnDefinition5.SizeType = System.Windows.Forms.SizeType.AutoSize;
            columnDefinition5.Width = 169D;
            this.layoutControlGroup2.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(new DevExpress.XtraLayout.ColumnDefinition[] {
            columnDefinition1,
            columnDefinition2,
            columnDefinition3,
            columnDefinition4,
            columnDefinition5});
            rowDefinition1.Height = 43D;
            rowDefinition1.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition2.Height = 23D;
            rowDefinition2.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition3.Height = 60D;
            rowDefinition3.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition4.Height = 24D;
            rowDefinition4.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition5.Height = 24D;
            rowDefinition5.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition6.Height = 32D;
            rowDefinition6.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition7.Height = 256D;
            rowDefinition7.SizeType = System.Windows.Forms.SizeType.AutoSize;
            rowDefinition8.Height = 137D;
            rowDefinition8.SizeType = System.Windows.Forms.SizeType.AutoSize;
            this.layoutControlGroup2.OptionsTableLayoutGroup.RowDefinitions.AddRange(new DevExpress.XtraLayout.RowDefinition[] {
            rowDefinition1,
            rowDefinition2,
            rowDefinition3,
            rowDefinition4,
            rowDefinition5,
            rowDefinition6,
            rowDefinition7,
            rowDefinition8});
            this.layoutControlGroup2.ShowInCustomizationForm = false;
            this.layoutControlGroup2.Size = new System.Drawing.Size(713, 619);
            this.layoutControlGroup2.TextVisible = false;
            // 
            // layoutControlItem3
            // 
            this.layoutControlItem3.Control = this.radioGroup1;
            this.layoutControlItem3.Location = new System.Drawing.Point(0, 66);
            this.layoutControlItem3.Name = "layoutControlItem3";
            this.layoutControlItem3.OptionsTableLayoutItem.RowIndex = 2;
            this.layoutControlItem3.Size = new System.Drawing.Size(159, 60);
            this.layoutControlItem3.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem3.TextVisible = false;
            // 
            // lblStartTime
            // 
            this.lblStartTime.AllowHotTrack = false;
            this.lblStartTime.Location = new System.Drawing.Point(0, 126);
            this.lblStartTime.Name = "lblStartTime";
            this.lblStartTime.OptionsTableLayoutItem.RowIndex = 3;
            this.lblStartTime.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2);
            this.lblStartTime.Size = new System.Drawing.Size(159, 24);
            this.lblStartTime.Text = "Starttidspunkt";
            this.lblStartTime.TextSize = new System.Drawing.Size(121, 13);
            // 
            // lblEndTime
            // 
            this.lblEndTime.AllowHotTrack = false;
            this.lblEndTime.Location = new System.Drawing.Point(0, 150);
            this.lblEndTime.Name = "lblEndTime";
            this.lblEndTime.OptionsTableLayoutItem.RowIndex = 4;
            this.lblEndTime.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2);
            this.lblEndTime.Size = new System.Drawing.Size(159, 24);
            this.lblEndTime.Text = "Sluttidspunkt";
            this.lblEndTime.TextSize = new System.Drawing.Size(121, 13);
            // 
            // lblSelectOutOfOffice
            // 
            this.lblSelectOutOfOffice.AllowHotTrack = false;
            this.lblSelectOutOfOffice.Location = new System.Drawing.Point(0, 174);
            this.lblSelectOutOfOffice.Name = "lblSelectOutOfOffice";
            this.lblSelectOutOfOffice.OptionsTableLayoutItem.RowIndex = 5;
            this.lblSelectOutOfOffice.Size = new System.Drawing.Size(159, 32);
            this.lblSelectOutOfOffice.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 15, 0);
            this.lblSelectOutOfOffice.Text = "Stedfortrædere";
            this.lblSelectOutOfOffice.TextSize = new System.Drawing.Size(121, 13);
            // 
            // layoutControlItem10
            // 
            this.layoutControlItem10.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem10.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
            this.layoutControlItem10.Control = this.btnClose;
            this.layoutControlItem10.Location = new System.Drawing.Point(524, 0);
            this.layoutControlItem10.Name = "layoutControlItem10";
            this.layoutControlItem10.OptionsTableLayoutItem.ColumnIndex = 4;
            this.layoutControlItem10.Size = new System.Drawing.Size(169, 43);
            this.layoutControlItem10.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem10.TextVisible = false;
            // 
            // layoutControlItem5
            // 
            this.layoutControlItem5.Control = this.dateEdit1;
            this.layoutControlItem5.Location = new System.Drawing.Point(159, 126);
            this.layoutControlItem5.Name = "layoutControlItem5";
            this.layoutControlItem5.OptionsTableLayoutItem.ColumnIndex = 1;
            this.layoutControlItem5.OptionsTableLayoutItem.RowIndex = 3;
            this.layoutControlItem5.Size = new System.Drawing.Size(135, 24);
            this.layoutControlItem5.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem5.TextVisible = false;
            // 
            // layoutControlItem6
            // 
            this.layoutControlItem6.Control = this.dateEdit2;
            this.layoutControlItem6.Location = new System.Drawing.Point(159, 150);
            this.layoutControlItem6.Name = "layoutControlItem6";
            this.layoutControlItem6.OptionsTableLayoutItem.ColumnIndex = 1;
            this.layoutControlItem6.OptionsTableLayoutItem.RowIndex = 4;
            this.layoutControlItem6.Size = new System.Drawing.Size(135, 24);
            this.layoutControlItem6.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem6.TextVisible = false;
            // 
            // layoutControlItem12
            // 
            this.layoutControlItem12.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem12.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutControlItem12.Control = this.btnSaveChanges;
            this.layoutControlItem12.Location = new System.Drawing.Point(524, 462);
            this.layoutControlItem12.Name = "layoutControlItem12";
            this.layoutControlItem12.OptionsTableLayoutItem.ColumnIndex = 4;
            this.layoutControlItem12.OptionsTableLayoutItem.RowIndex = 7;
            this.layoutControlItem12.Size = new System.Drawing.Size(169, 137);
            this.layoutControlItem12.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem12.TextVisible = false;
            // 
            // lblOutOfOffice
            // 
            this.lblOutOfOffice.AllowHotTrack = false;
            this.lblOutOfOffice.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblOutOfOffice.AppearanceItemCaption.Options.UseFont = true;
            this.lblOutOfOffice.Location = new System.Drawing.Point(0, 0);
            this.lblOutOfOffice.Name = "lblOutOfOffice";
            this.lblOutOfOffice.Size = new System.Drawing.Size(159, 43);
            this.lblOutOfOffice.Text = "Stedfortræder";
            this.lblOutOfOffice.TextSize = new System.Drawing.Size(121, 25);
            // 
            // layoutControlItem4
            // 
            this.layoutControlItem4.Control = this.useOutOfOffice;
            this.layoutControlItem4.Location = new System.Drawing.Point(0, 43);
            this.layoutControlItem4.Name = "layoutControlItem4";
            this.layoutControlItem4.OptionsTableLayoutItem.RowIndex = 1;
            this.layoutControlItem4.Size = new System.Drawing.Size(159, 23);
            this.layoutControlItem4.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem4.TextVisible = false;
            // 
            // layoutControl2
            // 
            this.layoutControl2.AllowCustomization = false;
            this.layoutControl2.Controls.Add(this.hyperlinkNewsletter);
            this.layoutControl2.Controls.Add(this.btnEditPhoneNumber);
            this.layoutControl2.Controls.Add(this.btnSavePassword);
            this.layoutControl2.Controls.Add(this.txtConfirmPassword);
            this.layoutControl2.Controls.Add(this.txtFullName);
            this.layoutControl2.Controls.Add(this.txtEmail);
            this.layoutControl2.Controls.Add(this.txtCurrentPassword);
            this.layoutControl2.Controls.Add(this.txtNewPassword);
            this.layoutControl2.Controls.Add(this.txtLogin);
            this.layoutControl2.Controls.Add(this.lookupLanguage);
            this.layoutControl2.Controls.Add(this.txtAdLogin);
            this.layoutControl2.Controls.Add(this.txtCarRegNo);
            this.layoutControl2.Controls.Add(this.txtPhoneNumber);
            this.layoutControl2.HiddenItems.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem11});
            this.layoutControl2.Location = new System.Drawing.Point(5, 5);
            this.layoutControl2.Name = "layoutControl2";
            this.layoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(2505, 342, 922, 581);
            this.layoutControl2.Root = this.layoutControlGroup1;
            this.layoutControl2.Size = new System.Drawing.Size(447, 619);
            this.layoutControl2.TabIndex = 4;
            this.layoutControl2.Text = "layoutControl2";
            // 
            // btnEditPhoneNumber
            // 
            this.btnEditPhoneNumber.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            this.btnEditPhoneNumber.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 10F, System.Drawing.FontStyle.Bold);
            this.btnEditPhoneNumber.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnEditPhoneNumber.Appearance.Options.UseBackColor = true;
            this.btnEditPhoneNumber.Appearance.Options.UseFont = true;
            this.btnEditPhoneNumber.Appearance.Options.UseForeColor = true;
            this.btnEditPhoneNumber.Location = new System.Drawing.Point(338, 255);
            this.btnEditPhoneNumber.Name = "btnEditPhoneNumber";
            this.btnEditPhoneNumber.Size = new System.Drawing.Size(97, 22);
            this.btnEditPhoneNumber.StyleController = this.layoutControl2;
            this.btnEditPhoneNumber.TabIndex = 17;
            this.btnEditPhoneNumber.Text = "simpleButton1";
            this.btnEditPhoneNumber.Click += new System.EventHandler(this.btnEditPhoneNumber_Click);
            // 
            // btnSavePassword
            // 
            this.btnSavePassword.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(125)))), ((int)(((byte)(166)))), ((int)(((byte)(171)))));
            this.btnSavePassword.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 10F, System.Drawing.FontStyle.Bold);
            this.btnSavePassword.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold;
            this.btnSavePassword.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnSavePassword.Appearance.Options.UseBackColor = true;
            this.btnSavePassword.Appearance.Options.UseFont = true;
            this.btnSavePassword.Appearance.Options.UseForeColor = true;
            this.btnSavePassword.Location = new System.Drawing.Point(12, 565);
            this.btnSavePassword.MaximumSize = new System.Drawing.Size(160, 0);
            this.btnSavePassword.MinimumSize = new System.Drawing.Size(0, 34);
            this.btnSavePassword.Name = "btnSavePassword";
            this.btnSavePassword.Padding = new System.Windows.Forms.Padding(10, 5, 10, 5);
            this.btnSavePassword.Size = new System.Drawing.Size(160, 34);
            this.btnSavePassword.StyleController = this.layoutControl2;
            this.btnSavePassword.TabIndex = 11;
            this.btnSavePassword.Text = "Gem adgangskode";
            this.btnSavePassword.Click += new System.EventHandler(this.btnSavePassword_Click);
            // 
            // txtConfirmPassword
            // 
            this.txtConfirmPassword.Location = new System.Drawing.Point(12, 532);
            this.txtConfirmPassword.Name = "txtConfirmPassword";
            this.txtConfirmPassword.Properties.BeepOnError = false;
            this.txtConfirmPassword.Properties.UseSystemPasswordChar = true;
            this.txtConfirmPassword.Size = new System.Drawing.Size(400, 20);
            this.txtConfirmPassword.StyleController = this.layoutControl2;
            this.txtConfirmPassword.TabIndex = 12;
            // 
            // txtFullName
            // 
            this.txtFullName.Location = new System.Drawing.Point(12, 137);
            this.txtFullName.Name = "txtFullName";
            this.txtFullName.Size = new System.Drawing.Size(400, 20);
            this.txtFullName.StyleController = this.layoutControl2;
            this.txtFullName.TabIndex = 4;
            // 
            // txtEmail
            // 
            this.txtEmail.Location = new System.Drawing.Point(12, 177);
            this.txtEmail.Name = "txtEmail";
            this.txtEmail.Size = new System.Drawing.Size(299, 20);
            this.txtEmail.StyleController = this.layoutControl2;
            this.txtEmail.TabIndex = 5;
            // 
            // txtCurrentPassword
            // 
            this.txtCurrentPassword.Location = new System.Drawing.Point(12, 452);
            this.txtCurrentPassword.Name = "txtCurrentPassword";
            this.txtCurrentPassword.Properties.BeepOnError = false;
            this.txtCurrentPassword.Properties.UseSystemPasswordChar = true;
            this.txtCurrentPassword.Size = new System.Drawing.Size(400, 20);
            this.txtCurrentPassword.StyleController = this.layoutControl2;
            this.txtCurrentPassword.TabIndex = 6;
            // 
            // txtNewPassword
            // 
            this.txtNewPassword.Location = new System.Drawing.Point(12, 492);
            this.txtNewPassword.Name = "txtNewPassword";
            this.txtNewPassword.Properties.BeepOnError = false;
            this.txtNewPassword.Properties.UseSystemPasswordChar = true;
            this.txtNewPassword.Size = new System.Drawing.Size(400, 20);
            this.txtNewPassword.StyleController = this.layoutControl2;
            this.txtNewPassword.TabIndex = 7;
            // 
            // txtLogin
            // 
            this.txtLogin.Enabled = false;
            this.txtLogin.Location = new System.Drawing.Point(12, 57);
            this.txtLogin.Name = "txtLogin";
            this.txtLogin.Size = new System.Drawing.Size(400, 20);
            this.txtLogin.StyleController = this.layoutControl2;
            this.txtLogin.TabIndex = 14;
            // 
            // lookupLanguage
            // 
            this.lookupLanguage.Location = new System.Drawing.Point(12, 344);
            this.lookupLanguage.Name = "lookupLanguage";
            this.lookupLanguage.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup;
            this.lookupLanguage.Properties.BestFitRowCount = 1;
            this.lookupLanguage.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lookupLanguage.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Description", "")});
            this.lookupLanguage.Properties.DataSource = this.bindingLanguages;
            this.lookupLanguage.Properties.DropDownRows = 2;
            this.lookupLanguage.Properties.NullText = "";
            this.lookupLanguage.Properties.PopupSizeable = false;
            this.lookupLanguage.Properties.PopupWidthMode = DevExpress.XtraEditors.PopupWidthMode.UseEditorWidth;
            this.lookupLanguage.Properties.ShowFooter = false;
            this.lookupLanguage.Properties.ShowHeader = false;
            this.lookupLanguage.Size = new System.Drawing.Size(400, 20);
            this.lookupLanguage.StyleController = this.layoutControl2;
            this.lookupLanguage.TabIndex = 15;
            // 
            // txtAdLogin
            // 
            this.txtAdLogin.Location = new System.Drawing.Point(12, 97);
            this.txtAdLogin.Name = "txtAdLogin";
            this.txtAdLogin.Size = new System.Drawing.Size(400, 20);
            this.txtAdLogin.StyleController = this.layoutControl2;
            this.txtAdLogin.TabIndex = 16;
            // 
            // txtCarRegNo
            // 
            this.txtCarRegNo.Location = new System.Drawing.Point(12, 217);
            this.txtCarRegNo.Name = "txtCarRegNo";
            this.txtCarRegNo.Size = new System.Drawing.Size(400, 20);
            this.txtCarRegNo.StyleController = this.layoutControl2;
            this.txtCarRegNo.TabIndex = 17;
            // 
            // txtPhoneNumber
            // 
            this.txtPhoneNumber.EditValue = "";
            this.txtPhoneNumber.Enabled = false;
            this.txtPhoneNumber.Location = new System.Drawing.Point(12, 257);
            this.txtPhoneNumber.Name = "txtPhoneNumber";
            this.txtPhoneNumber.Size = new System.Drawing.Size(314, 20);
            this.txtPhoneNumber.StyleController = this.layoutControl2;
            this.txtPhoneNumber.TabIndex = 5;
            // 
            // layoutControlItem11
            // 
            this.layoutControlItem11.CustomizationFormText = "Skift kodeord knap";
            this.layoutControlItem11.Location = new System.Drawing.Point(0, 202);
            this.layoutControlItem11.Name = "layoutControlItem11";
            this.layoutControlItem11.Size = new System.Drawing.Size(434, 26);
            this.layoutControlItem11.Text = "btnChangePassLayout";
            this.layoutControlItem11.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem11.TextVisible = false;
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.layoutControlGroup1.AppearanceGroup.Options.UseBackColor = true;
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutFullName,
            this.layoutEmail,
            this.layoutCurrentPassword,
            this.layoutNewPassword,
            this.lblProfile,
            this.lblSecurity,
            this.lblChangePassword,
            this.layoutSavePassword,
            this.layoutConfirmPassword,
            this.layoutLogin,
            this.layoutLanguage,
            this.lblLanguage,
            this.layoutAdLogin,
            this.layoutCarRegNo,
            this.layoutPhoneNumber,
            this.layoutEditPhoneButton,
            this.layoutNewsletterButton});
            this.layoutControlGroup1.Name = "Root";
            this.layoutControlGroup1.Size = new System.Drawing.Size(447, 619);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // layoutFullName
            // 
            this.layoutFullName.Control = this.txtFullName;
            this.layoutFullName.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutFullName.CustomizationFormText = "Fulde navn";
            this.layoutFullName.Location = new System.Drawing.Point(0, 109);
            this.layoutFullName.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutFullName.MinSize = new System.Drawing.Size(116, 40);
            this.layoutFullName.Name = "layoutFullName";
            this.layoutFullName.Size = new System.Drawing.Size(427, 40);
            this.layoutFullName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutFullName.Text = "Fulde navn";
            this.layoutFullName.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutFullName.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutEmail
            // 
            this.layoutEmail.Control = this.txtEmail;
            this.layoutEmail.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutEmail.CustomizationFormText = "E-mail";
            this.layoutEmail.Location = new System.Drawing.Point(0, 149);
            this.layoutEmail.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutEmail.MinSize = new System.Drawing.Size(116, 40);
            this.layoutEmail.Name = "layoutEmail";
            this.layoutEmail.Size = new System.Drawing.Size(303, 40);
            this.layoutEmail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutEmail.Text = "E-mail";
            this.layoutEmail.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutEmail.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutCurrentPassword
            // 
            this.layoutCurrentPassword.Control = this.txtCurrentPassword;
            this.layoutCurrentPassword.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutCurrentPassword.CustomizationFormText = "Nuværende adgangskode";
            this.layoutCurrentPassword.Location = new System.Drawing.Point(0, 424);
            this.layoutCurrentPassword.MaxSize = new System.Drawing.Size(404, 40);
            this.layoutCurrentPassword.MinSize = new System.Drawing.Size(116, 40);
            this.layoutCurrentPassword.Name = "layoutCurrentPassword";
            this.layoutCurrentPassword.Size = new System.Drawing.Size(427, 40);
            this.layoutCurrentPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutCurrentPassword.Text = "Nuværende adgangskode";
            this.layoutCurrentPassword.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutCurrentPassword.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutNewPassword
            // 
            this.layoutNewPassword.Control = this.txtNewPassword;
            this.layoutNewPassword.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutNewPassword.CustomizationFormText = "Ny adgangskode";
            this.layoutNewPassword.Location = new System.Drawing.Point(0, 464);
            this.layoutNewPassword.MaxSize = new System.Drawing.Size(404, 40);
            this.layoutNewPassword.MinSize = new System.Drawing.Size(116, 40);
            this.layoutNewPassword.Name = "layoutNewPassword";
            this.layoutNewPassword.Size = new System.Drawing.Size(427, 40);
            this.layoutNewPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutNewPassword.Text = "Ny adgangskode";
            this.layoutNewPassword.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutNewPassword.TextSize = new System.Drawing.Size(135, 13);
            // 
            // lblProfile
            // 
            this.lblProfile.AllowHotTrack = false;
            this.lblProfile.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblProfile.AppearanceItemCaption.Options.UseFont = true;
            this.lblProfile.CustomizationFormText = "lblProfile";
            this.lblProfile.Location = new System.Drawing.Point(0, 0);
            this.lblProfile.Name = "lblProfile";
            this.lblProfile.Size = new System.Drawing.Size(427, 29);
            this.lblProfile.Text = "Profil";
            this.lblProfile.TextSize = new System.Drawing.Size(135, 25);
            // 
            // lblSecurity
            // 
            this.lblSecurity.AllowHotTrack = false;
            this.lblSecurity.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblSecurity.AppearanceItemCaption.Options.UseFont = true;
            this.lblSecurity.CustomizationFormText = "lblSecurity";
            this.lblSecurity.Location = new System.Drawing.Point(0, 356);
            this.lblSecurity.Name = "lblSecurity";
            this.lblSecurity.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 20, 2);
            this.lblSecurity.Size = new System.Drawing.Size(427, 47);
            this.lblSecurity.Text = "Sikkerhed";
            this.lblSecurity.TextSize = new System.Drawing.Size(135, 25);
            // 
            // lblChangePassword
            // 
            this.lblChangePassword.AllowHotTrack = false;
            this.lblChangePassword.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 9.75F);
            this.lblChangePassword.AppearanceItemCaption.Options.UseFont = true;
            this.lblChangePassword.CustomizationFormText = "lblChangePassword";
            this.lblChangePassword.Location = new System.Drawing.Point(0, 403);
            this.lblChangePassword.Name = "lblChangePassword";
            this.lblChangePassword.Size = new System.Drawing.Size(427, 21);
            this.lblChangePassword.Text = "Skift din adgangskode";
            this.lblChangePassword.TextSize = new System.Drawing.Size(135, 17);
            this.lblChangePassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // layoutSavePassword
            // 
            this.layoutSavePassword.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.layoutSavePassword.ContentVertAlignment = DevExpress.Utils.VertAlignment.Top;
            this.layoutSavePassword.Control = this.btnSavePassword;
            this.layoutSavePassword.CustomizationFormText = "Gem adgangskode";
            this.layoutSavePassword.Location = new System.Drawing.Point(0, 553);
            this.layoutSavePassword.MaxSize = new System.Drawing.Size(404, 46);
            this.layoutSavePassword.MinSize = new System.Drawing.Size(134, 46);
            this.layoutSavePassword.Name = "layoutSavePassword";
            this.layoutSavePassword.Size = new System.Drawing.Size(427, 46);
            this.layoutSavePassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutSavePassword.TextSize = new System.Drawing.Size(0, 0);
            this.layoutSavePassword.TextVisible = false;
            // 
            // layoutConfirmPassword
            // 
            this.layoutConfirmPassword.Control = this.txtConfirmPassword;
            this.layoutConfirmPassword.CustomizationFormText = "Bekræft adgangskode";
            this.layoutConfirmPassword.Location = new System.Drawing.Point(0, 504);
            this.layoutConfirmPassword.MaxSize = new System.Drawing.Size(404, 49);
            this.layoutConfirmPassword.MinSize = new System.Drawing.Size(139, 49);
            this.layoutConfirmPassword.Name = "layoutConfirmPassword";
            this.layoutConfirmPassword.Size = new System.Drawing.Size(427, 49);
            this.layoutConfirmPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutConfirmPassword.Text = "Bekræft adgangskode";
            this.layoutConfirmPassword.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutConfirmPassword.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutLogin
            // 
            this.layoutLogin.Control = this.txtLogin;
            this.layoutLogin.CustomizationFormText = "Login";
            this.layoutLogin.Location = new System.Drawing.Point(0, 29);
            this.layoutLogin.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutLogin.MinSize = new System.Drawing.Size(116, 40);
            this.layoutLogin.Name = "layoutLogin";
            this.layoutLogin.Size = new System.Drawing.Size(427, 40);
            this.layoutLogin.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutLogin.Text = "Login";
            this.layoutLogin.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutLogin.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutLanguage
            // 
            this.layoutLanguage.Control = this.lookupLanguage;
            this.layoutLanguage.Location = new System.Drawing.Point(0, 316);
            this.layoutLanguage.MaxSize = new System.Drawing.Size(404, 40);
            this.layoutLanguage.MinSize = new System.Drawing.Size(139, 40);
            this.layoutLanguage.Name = "layoutLanguage";
            this.layoutLanguage.Size = new System.Drawing.Size(427, 40);
            this.layoutLanguage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutLanguage.Text = "Sprog";
            this.layoutLanguage.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutLanguage.TextSize = new System.Drawing.Size(135, 13);
            // 
            // lblLanguage
            // 
            this.lblLanguage.AllowHotTrack = false;
            this.lblLanguage.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblLanguage.AppearanceItemCaption.Options.UseFont = true;
            this.lblLanguage.CustomizationFormText = "lblLanguage";
            this.lblLanguage.Location = new System.Drawing.Point(0, 269);
            this.lblLanguage.Name = "lblLanguage";
            this.lblLanguage.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 20, 2);
            this.lblLanguage.Size = new System.Drawing.Size(427, 47);
            this.lblLanguage.Text = "Sprog";
            this.lblLanguage.TextSize = new System.Drawing.Size(135, 25);
            // 
            // layoutAdLogin
            // 
            this.layoutAdLogin.Control = this.txtAdLogin;
            this.layoutAdLogin.Location = new System.Drawing.Point(0, 69);
            this.layoutAdLogin.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutAdLogin.MinSize = new System.Drawing.Size(139, 40);
            this.layoutAdLogin.Name = "layoutAdLogin";
            this.layoutAdLogin.Size = new System.Drawing.Size(427, 40);
            this.layoutAdLogin.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutAdLogin.Text = "Ad login";
            this.layoutAdLogin.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutAdLogin.TextSize = new System.Drawing.Size(135, 13);
            this.layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // layoutCarRegNo
            // 
            this.layoutCarRegNo.Control = this.txtCarRegNo;
            this.layoutCarRegNo.CustomizationFormText = "CarRegNo";
            this.layoutCarRegNo.Location = new System.Drawing.Point(0, 189);
            this.layoutCarRegNo.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutCarRegNo.MinSize = new System.Drawing.Size(116, 40);
            this.layoutCarRegNo.Name = "layoutCarRegNo";
            this.layoutCarRegNo.Size = new System.Drawing.Size(427, 40);
            this.layoutCarRegNo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutCarRegNo.Text = "Bil registrering";
            this.layoutCarRegNo.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutCarRegNo.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutPhoneNumber
            // 
            this.layoutPhoneNumber.Control = this.txtPhoneNumber;
            this.layoutPhoneNumber.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutPhoneNumber.CustomizationFormText = "Phone";
            this.layoutPhoneNumber.Location = new System.Drawing.Point(0, 229);
            this.layoutPhoneNumber.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutPhoneNumber.MinSize = new System.Drawing.Size(116, 40);
            this.layoutPhoneNumber.Name = "layoutPhoneNumber";
            this.layoutPhoneNumber.Size = new System.Drawing.Size(318, 40);
            this.layoutPhoneNumber.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutPhoneNumber.Text = "Telefon nummer";
            this.layoutPhoneNumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.layoutPhoneNumber.TextSize = new System.Drawing.Size(135, 13);
            // 
            // layoutEditPhoneButton
            // 
            this.layoutEditPhoneButton.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutEditPhoneButton.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutEditPhoneButton.Control = this.btnEditPhoneNumber;
            this.layoutEditPhoneButton.CustomizationFormText = "layoutEditPhoneButton";
            this.layoutEditPhoneButton.Location = new System.Drawing.Point(318, 229);
            this.layoutEditPhoneButton.Name = "layoutEditPhoneButton";
            this.layoutEditPhoneButton.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2);
            this.layoutEditPhoneButton.Size = new System.Drawing.Size(109, 40);
            this.layoutEditPhoneButton.TextSize = new System.Drawing.Size(0, 0);
            this.layoutEditPhoneButton.TextVisible = false;
            // 
            // Root
            // 
            this.Root.AllowCustomizeChildren = false;
            this.Root.AllowHide = false;
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.Silver;
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem1,
            this.layoutControlItem2,
            this.simpleSeparator1});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.Root.ShowInCustomizationForm = false;
            this.Root.Size = new System.Drawing.Size(1174, 630);
            this.Root.Spacing = new DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3);
            this.Root.TextVisible = false;
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.AppearanceItemCaption.BackColor = System.Drawing.Color.White;
            this.layoutControlItem1.AppearanceItemCaption.Options.UseBackColor = true;
            this.layoutControlItem1.Control = this.layoutControl2;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Size = new System.Drawing.Size(451, 623);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // layoutControlItem2
            // 
            this.layoutControlItem2.AppearanceItemCaption.BackColor = System.Drawing.Color.White;
            this.layoutControlItem2.AppearanceItemCaption.Options.UseBackColor = true;
            this.layoutControlItem2.Control = this.layoutControl3;
            this.layoutControlItem2.Location = new System.Drawing.Point(451, 0);
            this.layoutControlItem2.Name = "layoutControlItem2";
            this.layoutControlItem2.Size = new System.Drawing.Size(717, 623);
            this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem2.TextVisible = false;
            // 
            // simpleSeparator1
            // 
            this.simpleSeparator1.AllowHotTrack = false;
            this.simpleSeparator1.Location = new System.Drawing.Point(0, 623);
            this.simpleSeparator1.Name = "simpleSeparator1";
            this.simpleSeparator1.Size = new System.Drawing.Size(1168, 1);
            // 
            // hyperlinkNewsletter
            // 
            this.hyperlinkNewsletter.Location = new System.Drawing.Point(315, 176);
            this.hyperlinkNewsletter.Name = "hyperlinkNewsletter";
            this.hyperlinkNewsletter.Size = new System.Drawing.Size(120, 13);
            this.hyperlinkNewsletter.StyleController = this.layoutControl2;
            this.hyperlinkNewsletter.TabIndex = 18;
            this.hyperlinkNewsletter.Text = "hyperlinkLabelControl1";
            this.hyperlinkNewsletter.Click += new System.EventHandler(this.hyperlinkLabelControl1_Click);
            // 
            // layoutNewsletterButton
            // 
            this.layoutNewsletterButton.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.layoutNewsletterButton.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutNewsletterButton.Control = this.hyperlinkNewsletter;
            this.layoutNewsletterButton.CustomizationFormText = "Nyhedsbrev link";
            this.layoutNewsletterButton.Location = new System.Drawing.Point(303, 149);
            this.layoutNewsletterButton.MaxSize = new System.Drawing.Size(404, 0);
            this.layoutNewsletterButton.MinSize = new System.Drawing.Size(116, 40);
            this.layoutNewsletterButton.Name = "layoutNewsletterButton";
            this.layoutNewsletterButton.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 10);
            this.layoutNewsletterButton.Size = new System.Drawing.Size(124, 40);
            this.layoutNewsletterButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutNewsletterButton.TextSize = new System.Drawing.Size(0, 0);
            this.layoutNewsletterButton.TextVisible = false;
            // 
            // outOfOfficeControl1
            // 
            this.outOfOfficeControl1.BackColor = System.Drawing.Color.Transparent;
            this.outOfOfficeControl1.Location = new System.Drawing.Point(10, 216);
            this.outOfOfficeControl1.Margin = new System.Windows.Forms.Padding(0);
            this.outOfOfficeControl1.MaximumSize = new System.Drawing.Size(0, 256);
            this.outOfOfficeControl1.Name = "outOfOfficeControl1";
            this.outOfOfficeControl1.Size = new System.Drawing.Size(693, 256);
            this.outOfOfficeControl1.TabIndex = 11;
            this.outOfOfficeControl1.user = null;
            // 
            // layoutControlItem9
            // 
            this.layoutControlItem9.AppearanceItemCaption.BackColor = System.Drawing.Color.Transparent;
            this.layoutControlItem9.AppearanceItemCaption.BorderColor = System.Drawing.Color.Transparent;
            this.layoutControlItem9.AppearanceItemCaption.Options.UseBackColor = true;
            this.layoutControlItem9.AppearanceItemCaption.Options.UseBorderColor = true;
            this.layoutControlItem9.Control = this.outOfOfficeControl1;
            this.layoutControlItem9.Location = new System.Drawing.Point(0, 206);
            this.layoutControlItem9.Name = "layoutControlItem9";
            this.layoutControlItem9.OptionsTableLayoutItem.ColumnSpan = 5;
            this.layoutControlItem9.OptionsTableLayoutItem.RowIndex = 6;
            this.layoutControlItem9.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem9.Size = new System.Drawing.Size(693, 256);
            this.layoutControlItem9.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem9.TextVisible = false;
            // 
            // ProfileSettings
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Silver;
            this.Controls.Add(this.layoutControl1);
            this.Name = "ProfileSettings";
            this.Size = new System.Drawing.Size(1191, 609);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl3)).EndInit();
            this.layoutControl3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.useOutOfOffice.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit2.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit2.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit1.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dateEdit1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radioGroup1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStartTime)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblEndTime)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSelectOutOfOffice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOutOfOffice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).EndInit();
            this.layoutControl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtConfirmPassword.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFullName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCurrentPassword.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNewPassword.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLogin.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lookupLanguage.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingLanguages)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAdLogin.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCarRegNo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPhoneNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutFullName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCurrentPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutNewPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProfile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSecurity)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblChangePassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSavePassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutConfirmPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLogin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLanguage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLanguage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAdLogin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCarRegNo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutPhoneNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEditPhoneButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.simpleSeparator1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.timeSpanChartRangeControlClient1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutNewsletterButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem9)).EndInit();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControl layoutControl2;
        private DevExpress.XtraEditors.TextEdit txtFullName;
        private DevExpress.XtraEditors.TextEdit txtEmail;
        private DevExpress.XtraEditors.TextEdit txtCurrentPassword;
        private DevExpress.XtraEditors.TextEdit txtNewPassword;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem layoutFullName;
        private DevExpress.XtraLayout.LayoutControlItem layoutEmail;
        private DevExpress.XtraLayout.LayoutControlItem layoutCurrentPassword;
        private DevExpress.XtraLayout.LayoutControlItem layoutNewPassword;
        private DevExpress.XtraLayout.SimpleLabelItem lblProfile;
        private DevExpress.XtraLayout.SimpleLabelItem lblSecurity;
        private DevExpress.XtraLayout.SimpleLabelItem lblChangePassword;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private DevExpress.XtraLayout.SimpleSeparator simpleSeparator1;
        private DevExpress.XtraLayout.LayoutControl layoutControl3;
        private DevExpress.XtraEditors.ToggleSwitch useOutOfOffice;
        private DevExpress.XtraEditors.SimpleButton btnSaveChanges;
        private DevExpress.XtraEditors.DateEdit dateEdit2;
        private DevExpress.XtraEditors.DateEdit dateEdit1;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private OutOfOfficeControl outOfOfficeControl1;
        private DevExpress.XtraEditors.RadioGroup radioGroup1;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup2;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem3;
        private DevExpress.XtraLayout.SimpleLabelItem lblStartTime;
        private DevExpress.XtraLayout.SimpleLabelItem lblEndTime;
        private DevExpress.XtraLayout.SimpleLabelItem lblSelectOutOfOffice;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem9;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem10;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem5;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem6;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem12;
        private DevExpress.XtraLayout.SimpleLabelItem lblOutOfOffice;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem4;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
        private DevExpress.XtraEditors.TimeSpanChartRangeControlClient timeSpanChartRangeControlClient1;
        private System.Windows.Forms.BindingSource bindingLanguages;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem11;
        private DevExpress.XtraEditors.SimpleButton btnSavePassword;
        private DevExpress.XtraLayout.LayoutControlItem layoutSavePassword;
        private DevExpress.XtraEditors.TextEdit txtConfirmPassword;
        private DevExpress.XtraLayout.LayoutControlItem layoutConfirmPassword;
        private DevExpress.XtraEditors.TextEdit txtLogin;
        private DevExpress.XtraLayout.LayoutControlItem layoutLogin;
        private DevExpress.XtraLayout.SimpleLabelItem lblLanguage;
        private DevExpress.XtraEditors.LookUpEdit lookupLanguage;
        private DevExpress.XtraLayout.LayoutControlItem layoutLanguage;
        private DevExpress.XtraEditors.TextEdit txtAdLogin;
        private DevExpress.XtraLayout.LayoutControlItem layoutAdLogin;
        private DevExpress.XtraEditors.TextEdit txtCarRegNo;
        private DevExpress.XtraLayout.LayoutControlItem layoutCarRegNo;
        private DevExpress.XtraEditors.TextEdit txtPhoneNumber;
        private DevExpress.XtraLayout.LayoutControlItem layoutPhoneNumber;
        private DevExpress.XtraEditors.SimpleButton btnEditPhoneNumber;
        private DevExpress.XtraLayout.LayoutControlItem layoutEditPhoneButton;
        private DevExpress.XtraEditors.HyperlinkLabelControl hyperlinkNewsletter;
        private DevExpress.XtraLayout.LayoutControlItem layoutNewsletterButton;
    }
}
