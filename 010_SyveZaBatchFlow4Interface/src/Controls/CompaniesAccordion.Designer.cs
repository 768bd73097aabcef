namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class CompaniesAccordion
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

        private void InitializeComponent()
        {
            DevExpress.XtraBars.Navigation.AccordionContextButton btnRemoveUser = new DevExpress.XtraBars.Navigation.AccordionContextButton();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.companiesAccordionControl = new DevExpress.XtraBars.Navigation.AccordionControl();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblCompanies = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            this.accordionControlElement2 = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.companiesAccordionControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanies)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.companiesAccordionControl);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(2901, 119, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(678, 74);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // companiesAccordionControl
            // 
            this.companiesAccordionControl.Appearance.AccordionControl.BackColor = System.Drawing.Color.White;
            this.companiesAccordionControl.Appearance.AccordionControl.Options.UseBackColor = true;
            this.companiesAccordionControl.Appearance.Item.Disabled.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.companiesAccordionControl.Appearance.Item.Disabled.Options.UseFont = true;
            this.companiesAccordionControl.Appearance.Item.Hovered.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.companiesAccordionControl.Appearance.Item.Hovered.Options.UseFont = true;
            this.companiesAccordionControl.Appearance.Item.Normal.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.companiesAccordionControl.Appearance.Item.Normal.Options.UseFont = true;
            this.companiesAccordionControl.Appearance.Item.Pressed.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.companiesAccordionControl.Appearance.Item.Pressed.Options.UseFont = true;
            this.companiesAccordionControl.ImageOptions.SvgImageSize = new System.Drawing.Size(25, 25);
            this.companiesAccordionControl.ItemHeight = 32;
            this.companiesAccordionControl.Location = new System.Drawing.Point(3, 46);
            this.companiesAccordionControl.Name = "companiesAccordionControl";
            this.companiesAccordionControl.OptionsMinimizing.AllowMinimizeMode = DevExpress.Utils.DefaultBoolean.False;
            this.companiesAccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Fluent;
            this.companiesAccordionControl.Size = new System.Drawing.Size(672, 25);
            this.companiesAccordionControl.StyleController = this.layoutControl1;
            this.companiesAccordionControl.TabIndex = 4;
            // 
            // Root
            // 
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.Silver;
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblCompanies,
            this.layoutControlItem1});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
            this.Root.Size = new System.Drawing.Size(678, 74);
            this.Root.TextVisible = false;
            // 
            // lblCompanies
            // 
            this.lblCompanies.AllowHotTrack = false;
            this.lblCompanies.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 12.5F);
            this.lblCompanies.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.lblCompanies.AppearanceItemCaption.Options.UseFont = true;
            this.lblCompanies.AppearanceItemCaption.Options.UseForeColor = true;
            this.lblCompanies.Location = new System.Drawing.Point(0, 0);
            this.lblCompanies.Name = "lblCompanies";
            this.lblCompanies.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            this.lblCompanies.Size = new System.Drawing.Size(676, 43);
            this.lblCompanies.Text = "Selskaber";
            this.lblCompanies.TextSize = new System.Drawing.Size(71, 23);
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.Control = this.companiesAccordionControl;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 43);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Size = new System.Drawing.Size(676, 29);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // accordionControlElement2
            // 
            btnRemoveUser.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Inner;
            btnRemoveUser.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            btnRemoveUser.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(186)))), ((int)(((byte)(28)))), ((int)(((byte)(104)))));
            btnRemoveUser.AppearanceHover.ForeColor = System.Drawing.Color.White;
            btnRemoveUser.AppearanceHover.Options.UseBackColor = true;
            btnRemoveUser.AppearanceHover.Options.UseForeColor = true;
            btnRemoveUser.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(162)))), ((int)(((byte)(26)))), ((int)(((byte)(91)))));
            btnRemoveUser.AppearanceNormal.ForeColor = System.Drawing.Color.White;
            btnRemoveUser.AppearanceNormal.Options.UseBackColor = true;
            btnRemoveUser.AppearanceNormal.Options.UseForeColor = true;
            btnRemoveUser.Caption = "Fjern";
            btnRemoveUser.Id = new System.Guid("ee00c314-7219-4376-9b05-3faf467759e4");
            btnRemoveUser.Name = "btnRemoveUser";
            btnRemoveUser.Padding = new System.Windows.Forms.Padding(18, 2, 18, 5);
            btnRemoveUser.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            this.accordionControlElement2.ContextButtons.Add(btnRemoveUser);
            this.accordionControlElement2.HeaderTemplate.AddRange(new DevExpress.XtraBars.Navigation.HeaderElementInfo[] {
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.ContextButtons),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.CollapseButton),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Text, DevExpress.XtraBars.Navigation.HeaderElementAlignment.Left),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Image)});
            this.accordionControlElement2.ImageOptions.SvgImage = SyveZa.BatchFlow4.Interface.Properties.Resources.user_grey;
            this.accordionControlElement2.Name = "accordionControlElement2";
            this.accordionControlElement2.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.accordionControlElement2.Text = "Jane Sample";
            // 
            // CompaniesAccordion
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.Controls.Add(this.layoutControl1);
            this.Name = "CompaniesAccordion";
            this.Size = new System.Drawing.Size(678, 74);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.companiesAccordionControl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanies)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraBars.Navigation.AccordionControl companiesAccordionControl;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.SimpleLabelItem lblCompanies;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private DevExpress.XtraBars.Navigation.AccordionControlElement accordionControlElement2;
    }
}
