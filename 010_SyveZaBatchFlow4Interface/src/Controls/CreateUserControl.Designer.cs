namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class CreateUserControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraEditors.TextEdit txtFullName;
        private DevExpress.XtraLayout.LayoutControlItem layoutFullName;
        private DevExpress.XtraLayout.LayoutControl layoutControl2;
        private DevExpress.XtraEditors.SimpleButton btnCreateUser;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem8;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem7;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem6;
        private DevExpress.XtraEditors.TextEdit txtEmail;
        private DevExpress.XtraLayout.LayoutControlItem layoutEmail;
        private DevExpress.XtraLayout.LayoutControlItem layoutLanguage;
        private DevExpress.XtraLayout.SimpleLabelItem lblHeader;
        private AttachCompaniesControl attachCompaniesControl1;
        private DevExpress.XtraLayout.LayoutControlItem layoutAttachCompanies;
        private DevExpress.XtraEditors.TextEdit txtAdLogin;
        private DevExpress.XtraLayout.LayoutControlItem layoutAdLogin;
        private DevExpress.XtraEditors.LookUpEdit cmboLanguage;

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
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.txtEmail = new DevExpress.XtraEditors.TextEdit();
            this.layoutControl2 = new DevExpress.XtraLayout.LayoutControl();
            this.btnCreateUser = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem7 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem8 = new DevExpress.XtraLayout.LayoutControlItem();
            this.txtFullName = new DevExpress.XtraEditors.TextEdit();
            this.txtAdLogin = new DevExpress.XtraEditors.TextEdit();
            this.cmboLanguage = new DevExpress.XtraEditors.LookUpEdit();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutFullName = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem6 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutEmail = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutLanguage = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblHeader = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutAdLogin = new DevExpress.XtraLayout.LayoutControlItem();
            this.attachCompaniesControl1 = new AttachCompaniesControl();
            this.layoutAttachCompanies = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).BeginInit();
            this.layoutControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFullName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAdLogin.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmboLanguage.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutFullName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLanguage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblHeader)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAdLogin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAttachCompanies)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.attachCompaniesControl1);
            this.layoutControl1.Controls.Add(this.txtEmail);
            this.layoutControl1.Controls.Add(this.layoutControl2);
            this.layoutControl1.Controls.Add(this.txtFullName);
            this.layoutControl1.Controls.Add(this.txtAdLogin);
            this.layoutControl1.Controls.Add(this.cmboLanguage);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(966, 141, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(500, 720);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // txtEmail
            // 
            this.txtEmail.Location = new System.Drawing.Point(27, 147);
            this.txtEmail.Name = "txtEmail";
            this.txtEmail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.txtEmail.Size = new System.Drawing.Size(446, 20);
            this.txtEmail.StyleController = this.layoutControl1;
            this.txtEmail.TabIndex = 10;
            this.txtEmail.EditValueChanged += new System.EventHandler(this.txtEmail_EditValueChanged);
            this.txtEmail.Leave += new System.EventHandler(this.txtEmail_Leave);
            // 
            // layoutControl2
            // 
            this.layoutControl2.AllowCustomization = false;
            this.layoutControl2.Controls.Add(this.btnCreateUser);
            this.layoutControl2.Controls.Add(this.btnCancel);
            this.layoutControl2.Location = new System.Drawing.Point(27, 642);
            this.layoutControl2.Name = "layoutControl2";
            this.layoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(935, 556, 650, 400);
            this.layoutControl2.Root = this.layoutControlGroup1;
            this.layoutControl2.Size = new System.Drawing.Size(446, 66);
            this.layoutControl2.TabIndex = 9;
            this.layoutControl2.Text = "layoutControl2";
            // 
            // btnCreateUser
            // 
            this.btnCreateUser.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(196)))), ((int)(((byte)(213)))), ((int)(((byte)(0)))));
            this.btnCreateUser.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 12F);
            this.btnCreateUser.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnCreateUser.Appearance.Options.UseBackColor = true;
            this.btnCreateUser.Appearance.Options.UseFont = true;
            this.btnCreateUser.Appearance.Options.UseForeColor = true;
            this.btnCreateUser.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCreateUser.Location = new System.Drawing.Point(176, 30);
            this.btnCreateUser.MaximumSize = new System.Drawing.Size(130, 0);
            this.btnCreateUser.MinimumSize = new System.Drawing.Size(130, 0);
            this.btnCreateUser.Name = "btnCreateUser";
            this.btnCreateUser.Padding = new System.Windows.Forms.Padding(5);
            this.btnCreateUser.Size = new System.Drawing.Size(130, 36);
            this.btnCreateUser.StyleController = this.layoutControl2;
            this.btnCreateUser.TabIndex = 5;
            this.btnCreateUser.Text = "Opret";
            this.btnCreateUser.Click += new System.EventHandler(this.btnCreateUser_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            this.btnCancel.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 12F);
            this.btnCancel.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnCancel.Appearance.Options.UseBackColor = true;
            this.btnCancel.Appearance.Options.UseFont = true;
            this.btnCancel.Appearance.Options.UseForeColor = true;
            this.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCancel.Location = new System.Drawing.Point(316, 30);
            this.btnCancel.MaximumSize = new System.Drawing.Size(130, 0);
            this.btnCancel.MinimumSize = new System.Drawing.Size(130, 0);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Padding = new System.Windows.Forms.Padding(5);
            this.btnCancel.Size = new System.Drawing.Size(130, 36);
            this.btnCancel.StyleController = this.layoutControl2;
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "Annuller";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.layoutControlGroup1.AppearanceGroup.Options.UseBackColor = true;
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem7,
            this.layoutControlItem8});
            this.layoutControlGroup1.Name = "Root";
            this.layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlGroup1.Size = new System.Drawing.Size(446, 66);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // layoutControlItem7
            // 
            this.layoutControlItem7.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem7.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutControlItem7.Control = this.btnCancel;
            this.layoutControlItem7.Location = new System.Drawing.Point(311, 0);
            this.layoutControlItem7.Name = "layoutControlItem7";
            this.layoutControlItem7.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem7.Size = new System.Drawing.Size(135, 66);
            this.layoutControlItem7.Spacing = new DevExpress.XtraLayout.Utils.Padding(5, 0, 0, 0);
            this.layoutControlItem7.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem7.TextVisible = false;
            // 
            // layoutControlItem8
            // 
            this.layoutControlItem8.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem8.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutControlItem8.Control = this.btnCreateUser;
            this.layoutControlItem8.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem8.Name = "layoutControlItem8";
            this.layoutControlItem8.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem8.Size = new System.Drawing.Size(311, 66);
            this.layoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutControlItem8.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 5, 0, 0);
            this.layoutControlItem8.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem8.TextVisible = false;
            // 
            // txtFullName
            // 
            this.txtFullName.Location = new System.Drawing.Point(29, 97);
            this.txtFullName.Name = "txtFullName";
            this.txtFullName.Size = new System.Drawing.Size(442, 20);
            this.txtFullName.StyleController = this.layoutControl1;
            this.txtFullName.TabIndex = 4;
            // 
            // txtAdLogin
            // 
            this.txtAdLogin.Location = new System.Drawing.Point(29, 190);
            this.txtAdLogin.Name = "txtAdLogin";
            this.txtAdLogin.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.txtAdLogin.Size = new System.Drawing.Size(442, 20);
            this.txtAdLogin.StyleController = this.layoutControl1;
            this.txtAdLogin.TabIndex = 14;
            // 
            // cmboLanguage
            // 
            this.cmboLanguage.Location = new System.Drawing.Point(27, 237);
            this.cmboLanguage.MaximumSize = new System.Drawing.Size(210, 0);
            this.cmboLanguage.Name = "cmboLanguage";
            this.cmboLanguage.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmboLanguage.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Id", "", 20, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Default, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.Default),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Description", "")});
            this.cmboLanguage.Properties.DropDownRows = 5;
            this.cmboLanguage.Properties.NullText = "";
            this.cmboLanguage.Properties.PopupSizeable = false;
            this.cmboLanguage.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete;
            this.cmboLanguage.Properties.ShowFooter = false;
            this.cmboLanguage.Properties.ShowHeader = false;
            this.cmboLanguage.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard;
            this.cmboLanguage.Size = new System.Drawing.Size(210, 20);
            this.cmboLanguage.StyleController = this.layoutControl1;
            this.cmboLanguage.TabIndex = 12;
            // 
            // Root
            // 
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutFullName,
            this.layoutControlItem6,
            this.layoutEmail,
            this.layoutLanguage,
            this.lblHeader,
            this.layoutAttachCompanies,
            this.layoutAdLogin});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 25, 25, 10);
            this.Root.Size = new System.Drawing.Size(500, 720);
            this.Root.Spacing = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.Root.TextVisible = false;
            // 
            // layoutFullName
            // 
            this.layoutFullName.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            this.layoutFullName.AppearanceItemCaption.ForeColor = System.Drawing.Color.Gray;
            this.layoutFullName.AppearanceItemCaption.Options.UseFont = true;
            this.layoutFullName.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutFullName.Control = this.txtFullName;
            this.layoutFullName.ControlAlignment = System.Drawing.ContentAlignment.TopLeft;
            this.layoutFullName.CustomizationFormText = "Address line 1:";
            this.layoutFullName.Location = new System.Drawing.Point(0, 45);
            this.layoutFullName.Name = "layoutFullName";
            this.layoutFullName.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 5);
            this.layoutFullName.Size = new System.Drawing.Size(446, 50);
            this.layoutFullName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutFullName.Text = "Fulde navn";
            this.layoutFullName.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutFullName.TextSize = new System.Drawing.Size(110, 17);
            // 
            // layoutControlItem6
            // 
            this.layoutControlItem6.Control = this.layoutControl2;
            this.layoutControlItem6.Location = new System.Drawing.Point(0, 615);
            this.layoutControlItem6.MaxSize = new System.Drawing.Size(0, 69);
            this.layoutControlItem6.MinSize = new System.Drawing.Size(139, 36);
            this.layoutControlItem6.Name = "layoutControlItem6";
            this.layoutControlItem6.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem6.Size = new System.Drawing.Size(446, 66);
            this.layoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.SupportHorzAlignment;
            this.layoutControlItem6.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutControlItem6.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem6.TextVisible = false;
            // 
            // layoutEmail
            // 
            this.layoutEmail.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            this.layoutEmail.AppearanceItemCaption.ForeColor = System.Drawing.Color.Gray;
            this.layoutEmail.AppearanceItemCaption.Options.UseFont = true;
            this.layoutEmail.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutEmail.Control = this.txtEmail;
            this.layoutEmail.Location = new System.Drawing.Point(0, 95);
            this.layoutEmail.Name = "layoutEmail";
            this.layoutEmail.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 5);
            this.layoutEmail.Size = new System.Drawing.Size(446, 50);
            this.layoutEmail.Text = "E-mail";
            this.layoutEmail.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutEmail.TextSize = new System.Drawing.Size(110, 17);
            // 
            // layoutLanguage
            // 
            this.layoutLanguage.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            this.layoutLanguage.AppearanceItemCaption.ForeColor = System.Drawing.Color.Gray;
            this.layoutLanguage.AppearanceItemCaption.Options.UseFont = true;
            this.layoutLanguage.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutLanguage.Control = this.cmboLanguage;
            this.layoutLanguage.Location = new System.Drawing.Point(0, 185);
            this.layoutLanguage.Name = "layoutLanguage";
            this.layoutLanguage.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 5);
            this.layoutLanguage.Size = new System.Drawing.Size(446, 50);
            this.layoutLanguage.Text = "Sprog";
            this.layoutLanguage.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutLanguage.TextSize = new System.Drawing.Size(110, 17);
            // 
            // lblHeader
            // 
            this.lblHeader.AllowHotTrack = false;
            this.lblHeader.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            this.lblHeader.AppearanceItemCaption.Options.UseFont = true;
            this.lblHeader.Location = new System.Drawing.Point(0, 0);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 20);
            this.lblHeader.Size = new System.Drawing.Size(446, 45);
            this.lblHeader.Text = "Opret bruger";
            this.lblHeader.TextSize = new System.Drawing.Size(110, 25);
            // 
            // layoutAdLogin
            // 
            this.layoutAdLogin.Control = this.txtAdLogin;
            this.layoutAdLogin.Location = new System.Drawing.Point(0, 145);
            this.layoutAdLogin.Name = "layoutAdLogin";
            this.layoutAdLogin.Size = new System.Drawing.Size(446, 40);
            this.layoutAdLogin.Text = "AD login";
            this.layoutAdLogin.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutAdLogin.TextSize = new System.Drawing.Size(110, 13);
            this.layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // attachCompaniesControl1
            // 
            this.attachCompaniesControl1.AutoScroll = true;
            this.attachCompaniesControl1.Location = new System.Drawing.Point(29, 310);
            this.attachCompaniesControl1.MinimumSize = new System.Drawing.Size(0, 60);
            this.attachCompaniesControl1.Name = "attachCompaniesControl1";
            this.attachCompaniesControl1.Size = new System.Drawing.Size(442, 330);
            this.attachCompaniesControl1.TabIndex = 13;
            // 
            // layoutAttachCompanies
            // 
            this.layoutAttachCompanies.AllowHide = false;
            this.layoutAttachCompanies.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 11.25F);
            this.layoutAttachCompanies.AppearanceItemCaption.Options.UseFont = true;
            this.layoutAttachCompanies.Control = this.attachCompaniesControl1;
            this.layoutAttachCompanies.Location = new System.Drawing.Point(0, 235);
            this.layoutAttachCompanies.Name = "layoutAttachCompanies";
            this.layoutAttachCompanies.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 20, 2);
            this.layoutAttachCompanies.Size = new System.Drawing.Size(446, 380);
            this.layoutAttachCompanies.Text = "Tilknyt selskab(er)";
            this.layoutAttachCompanies.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize;
            this.layoutAttachCompanies.TextLocation = DevExpress.Utils.Locations.Left;
            this.layoutAttachCompanies.TextSize = new System.Drawing.Size(118, 20);
            this.layoutAttachCompanies.TextToControlDistance = 8;
            // 
            // CreateUserControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoScroll = true;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(155)))), ((int)(((byte)(155)))), ((int)(((byte)(155)))));
            this.Controls.Add(this.layoutControl1);
            this.Name = "CreateUserControl";
            this.Size = new System.Drawing.Size(500, 720);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).EndInit();
            this.layoutControl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFullName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAdLogin.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmboLanguage.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutFullName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutLanguage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblHeader)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAdLogin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAttachCompanies)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
