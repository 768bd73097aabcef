namespace SyveZa.BatchFlow4.Interface.Controls {
    partial class CompaniesSettings {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.companiesAccordion = new DevExpress.XtraBars.Navigation.AccordionControl();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblCompanyName = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutAccordion = new DevExpress.XtraLayout.LayoutControlItem();
            this.companiesSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.companiesAccordion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanyName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAccordion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.companiesSource)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.companiesAccordion);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1989, 523, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(847, 72);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // companiesAccordion
            // 
            this.companiesAccordion.Appearance.AccordionControl.BackColor = System.Drawing.Color.White;
            this.companiesAccordion.Appearance.AccordionControl.Options.UseBackColor = true;
            this.companiesAccordion.ItemHeight = 58;
            this.companiesAccordion.Location = new System.Drawing.Point(3, 48);
            this.companiesAccordion.Margin = new System.Windows.Forms.Padding(0);
            this.companiesAccordion.Name = "companiesAccordion";
            this.companiesAccordion.OptionsMinimizing.AllowMinimizeMode = DevExpress.Utils.DefaultBoolean.False;
            this.companiesAccordion.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Auto;
            this.companiesAccordion.Size = new System.Drawing.Size(841, 21);
            this.companiesAccordion.StyleController = this.layoutControl1;
            this.companiesAccordion.TabIndex = 4;
            this.companiesAccordion.ElementClick += new DevExpress.XtraBars.Navigation.ElementClickEventHandler(this.accordionControl1_ElementClick);
            // 
            // Root
            // 
            this.Root.AllowHide = false;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblCompanyName,
            this.layoutAccordion});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
            this.Root.Size = new System.Drawing.Size(847, 72);
            this.Root.TextVisible = false;
            // 
            // lblCompanyName
            // 
            this.lblCompanyName.AllowHotTrack = false;
            this.lblCompanyName.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompanyName.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.lblCompanyName.AppearanceItemCaption.Options.UseFont = true;
            this.lblCompanyName.AppearanceItemCaption.Options.UseForeColor = true;
            this.lblCompanyName.CustomizationFormText = "companyName";
            this.lblCompanyName.Location = new System.Drawing.Point(0, 0);
            this.lblCompanyName.Name = "lblCompanyName";
            this.lblCompanyName.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            this.lblCompanyName.Size = new System.Drawing.Size(845, 45);
            this.lblCompanyName.Spacing = new DevExpress.XtraLayout.Utils.Padding(10, 0, 0, 0);
            this.lblCompanyName.Text = "companyName";
            this.lblCompanyName.TextSize = new System.Drawing.Size(131, 25);
            // 
            // layoutAccordion
            // 
            this.layoutAccordion.Control = this.companiesAccordion;
            this.layoutAccordion.Location = new System.Drawing.Point(0, 45);
            this.layoutAccordion.Name = "layoutAccordion";
            this.layoutAccordion.Size = new System.Drawing.Size(845, 25);
            this.layoutAccordion.TextSize = new System.Drawing.Size(0, 0);
            this.layoutAccordion.TextVisible = false;
            // 
            // CompaniesSettings
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.BackColor = System.Drawing.Color.Silver;
            this.Controls.Add(this.layoutControl1);
            this.Margin = new System.Windows.Forms.Padding(0, 0, 0, 5);
            this.MinimumSize = new System.Drawing.Size(250, 0);
            this.Name = "CompaniesSettings";
            this.Size = new System.Drawing.Size(847, 72);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.companiesAccordion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanyName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAccordion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.companiesSource)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.SimpleLabelItem lblCompanyName;
        private System.Windows.Forms.BindingSource companiesSource;
        private DevExpress.XtraBars.Navigation.AccordionControl companiesAccordion;
        private DevExpress.XtraLayout.LayoutControlItem layoutAccordion;
    }
}
