namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class UsersAccordion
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
            DevExpress.XtraBars.Navigation.AccordionContextButton accordionContextButton1 = new DevExpress.XtraBars.Navigation.AccordionContextButton();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.usersAccordionControl = new DevExpress.XtraBars.Navigation.AccordionControl();
            this.usersFilter1 = new SyveZa.BatchFlow4.Interface.Controls.UsersFilter();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblUsers = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            this.accordionControlElement2 = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.lblShowingUsers = new DevExpress.XtraLayout.SimpleLabelItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.usersAccordionControl)).BeginInit();
            this.usersAccordionControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUsers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblShowingUsers)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.usersAccordionControl);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(894, 264, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(678, 133);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // usersAccordionControl
            // 
            this.usersAccordionControl.Appearance.AccordionControl.BackColor = System.Drawing.Color.White;
            this.usersAccordionControl.Appearance.AccordionControl.Options.UseBackColor = true;
            this.usersAccordionControl.Appearance.Item.Disabled.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.usersAccordionControl.Appearance.Item.Disabled.Options.UseFont = true;
            this.usersAccordionControl.Appearance.Item.Hovered.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.usersAccordionControl.Appearance.Item.Hovered.Options.UseFont = true;
            this.usersAccordionControl.Appearance.Item.Normal.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.usersAccordionControl.Appearance.Item.Normal.Options.UseFont = true;
            this.usersAccordionControl.Appearance.Item.Pressed.Font = new System.Drawing.Font("Segoe UI Light", 10.25F);
            this.usersAccordionControl.Appearance.Item.Pressed.Options.UseFont = true;
            this.usersAccordionControl.Controls.Add(this.usersFilter1);
            this.usersAccordionControl.FilterControl = this.usersFilter1;
            this.usersAccordionControl.ImageOptions.SvgImageSize = new System.Drawing.Size(25, 25);
            this.usersAccordionControl.ItemHeight = 32;
            this.usersAccordionControl.Location = new System.Drawing.Point(3, 36);
            this.usersAccordionControl.Name = "usersAccordionControl";
            this.usersAccordionControl.OptionsMinimizing.AllowMinimizeMode = DevExpress.Utils.DefaultBoolean.False;
            this.usersAccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.AutoHide;
            this.usersAccordionControl.ShowFilterControl = DevExpress.XtraBars.Navigation.ShowFilterControl.Always;
            this.usersAccordionControl.Size = new System.Drawing.Size(672, 94);
            this.usersAccordionControl.StyleController = this.layoutControl1;
            this.usersAccordionControl.TabIndex = 4;
            this.usersAccordionControl.Text = "accordionControl1";
            // 
            // usersFilter1
            // 
            this.usersFilter1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.usersFilter1.AutoSize = true;
            this.usersFilter1.Location = new System.Drawing.Point(0, 0);
            this.usersFilter1.Name = "usersFilter1";
            this.usersFilter1.Size = new System.Drawing.Size(672, 53);
            this.usersFilter1.TabIndex = 5;
            // 
            // Root
            // 
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.Silver;
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblUsers,
            this.layoutControlItem1,
            this.lblShowingUsers});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
            this.Root.Size = new System.Drawing.Size(678, 133);
            this.Root.TextVisible = false;
            // 
            // lblUsers
            // 
            this.lblUsers.AllowHotTrack = false;
            this.lblUsers.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.lblUsers.AppearanceItemCaption.Options.UseForeColor = true;
            this.lblUsers.Location = new System.Drawing.Point(0, 0);
            this.lblUsers.Name = "lblUsers";
            this.lblUsers.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            this.lblUsers.Size = new System.Drawing.Size(338, 33);
            this.lblUsers.Text = "Brugere";
            this.lblUsers.TextSize = new System.Drawing.Size(40, 13);
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.Control = this.usersAccordionControl;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 33);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Size = new System.Drawing.Size(676, 98);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // accordionControlElement2
            // 
            accordionContextButton1.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Center;
            accordionContextButton1.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Center;
            accordionContextButton1.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(186)))), ((int)(((byte)(28)))), ((int)(((byte)(104)))));
            accordionContextButton1.AppearanceHover.ForeColor = System.Drawing.Color.White;
            accordionContextButton1.AppearanceHover.Options.UseBackColor = true;
            accordionContextButton1.AppearanceHover.Options.UseForeColor = true;
            accordionContextButton1.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(162)))), ((int)(((byte)(26)))), ((int)(((byte)(91)))));
            accordionContextButton1.AppearanceNormal.ForeColor = System.Drawing.Color.White;
            accordionContextButton1.AppearanceNormal.Options.UseBackColor = true;
            accordionContextButton1.AppearanceNormal.Options.UseForeColor = true;
            accordionContextButton1.Caption = "Fjern";
            accordionContextButton1.Id = new System.Guid("ee00c314-7219-4376-9b05-3faf467759e4");
            accordionContextButton1.Name = "btnRemoveUser";
            accordionContextButton1.Padding = new System.Windows.Forms.Padding(18, 2, 18, 5);
            accordionContextButton1.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            this.accordionControlElement2.ContextButtons.Add(accordionContextButton1);
            this.accordionControlElement2.HeaderTemplate.AddRange(new DevExpress.XtraBars.Navigation.HeaderElementInfo[] {
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.HeaderControl),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.ContextButtons),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Text, DevExpress.XtraBars.Navigation.HeaderElementAlignment.Default),
            new DevExpress.XtraBars.Navigation.HeaderElementInfo(DevExpress.XtraBars.Navigation.HeaderElementType.Image)});
            this.accordionControlElement2.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.user_grey;
            this.accordionControlElement2.Name = "accordionControlElement2";
            this.accordionControlElement2.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.accordionControlElement2.Text = "Anna Jensen";
            // 
            // lblShowingUsers
            // 
            this.lblShowingUsers.AllowHotTrack = false;
            this.lblShowingUsers.AppearanceItemCaption.Options.UseTextOptions = true;
            this.lblShowingUsers.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.lblShowingUsers.Location = new System.Drawing.Point(338, 0);
            this.lblShowingUsers.Name = "lblShowingUsers";
            this.lblShowingUsers.Size = new System.Drawing.Size(338, 33);
            this.lblShowingUsers.Text = " ";
            this.lblShowingUsers.TextSize = new System.Drawing.Size(40, 13);
            // 
            // UsersAccordion
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.Controls.Add(this.layoutControl1);
            this.Name = "UsersAccordion";
            this.Size = new System.Drawing.Size(678, 133);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.usersAccordionControl)).EndInit();
            this.usersAccordionControl.ResumeLayout(false);
            this.usersAccordionControl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUsers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblShowingUsers)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraBars.Navigation.AccordionControl usersAccordionControl;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.SimpleLabelItem lblUsers;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private UsersFilter usersFilter1;
        private DevExpress.XtraBars.Navigation.AccordionControlElement accordionControlElement2;
        private DevExpress.XtraLayout.SimpleLabelItem lblShowingUsers;
    }
}
