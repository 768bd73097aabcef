namespace SyveZa.BatchFlow4.Interface.Controls.Messages
{
    public partial class MessageBox : DevExpress.XtraEditors.XtraUserControl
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MessageBox));
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.linkLabelControl = new DevExpress.XtraEditors.HyperlinkLabelControl();
            this.svgImageBox1 = new DevExpress.XtraEditors.SvgImageBox();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.imageControlItem = new DevExpress.XtraLayout.LayoutControlItem();
            this.messageBodyLabel = new DevExpress.XtraLayout.SimpleLabelItem();
            this.headerLabel = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem3 = new DevExpress.XtraLayout.LayoutControlItem();
            this.linkLabelControlItem = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageControlItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.messageBodyLabel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerLabel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.linkLabelControlItem)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AutoScroll = false;
            this.layoutControl1.AutoSize = true;
            this.layoutControl1.Controls.Add(this.simpleButton1);
            this.layoutControl1.Controls.Add(this.linkLabelControl);
            this.layoutControl1.Controls.Add(this.svgImageBox1);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1922, 204, 650, 577);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(495, 121);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // simpleButton1
            // 
            this.simpleButton1.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.simpleButton1.Appearance.ForeColor = System.Drawing.Color.White;
            this.simpleButton1.Appearance.Options.UseBackColor = true;
            this.simpleButton1.Appearance.Options.UseForeColor = true;
            this.simpleButton1.AppearanceHovered.BackColor = System.Drawing.Color.Transparent;
            this.simpleButton1.AppearanceHovered.Options.UseBackColor = true;
            this.simpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.simpleButton1.ImageOptions.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("simpleButton1.ImageOptions.SvgImage")));
            this.simpleButton1.ImageOptions.SvgImageSize = new System.Drawing.Size(20, 20);
            this.simpleButton1.Location = new System.Drawing.Point(467, 7);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(21, 22);
            this.simpleButton1.StyleController = this.layoutControl1;
            this.simpleButton1.TabIndex = 6;
            this.simpleButton1.Click += new System.EventHandler(this.simpleButton1_Click);
            // 
            // linkLabelControl
            // 
            this.linkLabelControl.Appearance.ForeColor = System.Drawing.Color.White;
            this.linkLabelControl.Appearance.LinkColor = System.Drawing.Color.White;
            this.linkLabelControl.Appearance.Options.UseForeColor = true;
            this.linkLabelControl.Appearance.Options.UseLinkColor = true;
            this.linkLabelControl.AppearanceHovered.LinkColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(219)))), ((int)(((byte)(219)))));
            this.linkLabelControl.AppearanceHovered.Options.UseLinkColor = true;
            this.linkLabelControl.Location = new System.Drawing.Point(80, 93);
            this.linkLabelControl.Name = "linkLabelControl";
            this.linkLabelControl.Size = new System.Drawing.Size(120, 13);
            this.linkLabelControl.StyleController = this.layoutControl1;
            this.linkLabelControl.TabIndex = 5;
            this.linkLabelControl.Text = "hyperlinkLabelControl1";
            this.linkLabelControl.Click += new System.EventHandler(this.linkLabelControl_Click);
            // 
            // svgImageBox1
            // 
            this.svgImageBox1.BackColor = System.Drawing.Color.Transparent;
            this.svgImageBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.svgImageBox1.CausesValidation = false;
            this.svgImageBox1.Location = new System.Drawing.Point(11, 27);
            this.svgImageBox1.MaximumSize = new System.Drawing.Size(50, 50);
            this.svgImageBox1.MinimumSize = new System.Drawing.Size(50, 50);
            this.svgImageBox1.Name = "svgImageBox1";
            this.svgImageBox1.ShowToolTips = DevExpress.Utils.DefaultBoolean.False;
            this.svgImageBox1.Size = new System.Drawing.Size(50, 50);
            this.svgImageBox1.SizeMode = DevExpress.XtraEditors.SvgImageSizeMode.Zoom;
            this.svgImageBox1.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageBox1.SvgImage")));
            this.svgImageBox1.TabIndex = 4;
            this.svgImageBox1.TabStop = false;
            this.svgImageBox1.Text = "svgImageBox1";
            // 
            // Root
            // 
            this.Root.AllowHide = false;
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(87)))), ((int)(((byte)(124)))));
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.messageBodyLabel,
            this.headerLabel,
            this.layoutControlItem3,
            this.linkLabelControlItem,
            this.imageControlItem});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5);
            this.Root.ShowInCustomizationForm = false;
            this.Root.Size = new System.Drawing.Size(495, 121);
            this.Root.TextVisible = false;
            // 
            // imageControlItem
            // 
            this.imageControlItem.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.imageControlItem.AppearanceItemCaption.Options.UseForeColor = true;
            this.imageControlItem.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.imageControlItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Top;
            this.imageControlItem.Control = this.svgImageBox1;
            this.imageControlItem.Location = new System.Drawing.Point(0, 0);
            this.imageControlItem.MaxSize = new System.Drawing.Size(60, 0);
            this.imageControlItem.MinSize = new System.Drawing.Size(60, 80);
            this.imageControlItem.Name = "imageControlItem";
            this.imageControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2);
            this.imageControlItem.Size = new System.Drawing.Size(60, 111);
            this.imageControlItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.imageControlItem.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 20, 0);
            this.imageControlItem.TextSize = new System.Drawing.Size(0, 0);
            this.imageControlItem.TextVisible = false;
            // 
            // messageBodyLabel
            // 
            this.messageBodyLabel.AllowHotTrack = false;
            this.messageBodyLabel.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            this.messageBodyLabel.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.messageBodyLabel.AppearanceItemCaption.Options.UseFont = true;
            this.messageBodyLabel.AppearanceItemCaption.Options.UseForeColor = true;
            this.messageBodyLabel.AppearanceItemCaption.Options.UseTextOptions = true;
            this.messageBodyLabel.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.messageBodyLabel.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top;
            this.messageBodyLabel.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.messageBodyLabel.Location = new System.Drawing.Point(60, 26);
            this.messageBodyLabel.MinSize = new System.Drawing.Size(156, 60);
            this.messageBodyLabel.Name = "messageBodyLabel";
            this.messageBodyLabel.Padding = new DevExpress.XtraLayout.Utils.Padding(15, 2, 2, 2);
            this.messageBodyLabel.Size = new System.Drawing.Size(425, 60);
            this.messageBodyLabel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.messageBodyLabel.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 20, 0);
            this.messageBodyLabel.TextSize = new System.Drawing.Size(143, 17);
            this.messageBodyLabel.Shown += new System.EventHandler(this.messageBodyLabel_Shown);
            // 
            // headerLabel
            // 
            this.headerLabel.AllowHotTrack = false;
            this.headerLabel.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 11.25F, System.Drawing.FontStyle.Bold);
            this.headerLabel.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.headerLabel.AppearanceItemCaption.Options.UseFont = true;
            this.headerLabel.AppearanceItemCaption.Options.UseForeColor = true;
            this.headerLabel.AppearanceItemCaption.Options.UseTextOptions = true;
            this.headerLabel.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.headerLabel.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            this.headerLabel.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.headerLabel.AutoSizeMode = DevExpress.XtraLayout.SimpleLabelAutoSizeMode.Height;
            this.headerLabel.Location = new System.Drawing.Point(60, 0);
            this.headerLabel.MinSize = new System.Drawing.Size(400, 24);
            this.headerLabel.Name = "headerLabel";
            this.headerLabel.Padding = new DevExpress.XtraLayout.Utils.Padding(15, 2, 2, 2);
            this.headerLabel.Size = new System.Drawing.Size(400, 26);
            this.headerLabel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.headerLabel.TextSize = new System.Drawing.Size(143, 20);
            // 
            // layoutControlItem3
            // 
            this.layoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.layoutControlItem3.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutControlItem3.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem3.ContentVertAlignment = DevExpress.Utils.VertAlignment.Top;
            this.layoutControlItem3.Control = this.simpleButton1;
            this.layoutControlItem3.Location = new System.Drawing.Point(460, 0);
            this.layoutControlItem3.MaxSize = new System.Drawing.Size(25, 26);
            this.layoutControlItem3.MinSize = new System.Drawing.Size(25, 26);
            this.layoutControlItem3.Name = "layoutControlItem3";
            this.layoutControlItem3.Size = new System.Drawing.Size(25, 26);
            this.layoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutControlItem3.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem3.TextVisible = false;
            // 
            // linkLabelControlItem
            // 
            this.linkLabelControlItem.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.linkLabelControlItem.AppearanceItemCaption.Options.UseForeColor = true;
            this.linkLabelControlItem.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.linkLabelControlItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
            this.linkLabelControlItem.Control = this.linkLabelControl;
            this.linkLabelControlItem.Location = new System.Drawing.Point(60, 86);
            this.linkLabelControlItem.Name = "linkLabelControlItem";
            this.linkLabelControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(15, 2, 2, 10);
            this.linkLabelControlItem.Size = new System.Drawing.Size(425, 25);
            this.linkLabelControlItem.TextSize = new System.Drawing.Size(0, 0);
            this.linkLabelControlItem.TextVisible = false;
            // 
            // MessageBox
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.layoutControl1);
            this.Name = "MessageBox";
            this.Size = new System.Drawing.Size(495, 121);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageControlItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.messageBodyLabel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.headerLabel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.linkLabelControlItem)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        private DevExpress.XtraEditors.HyperlinkLabelControl linkLabelControl;
        private DevExpress.XtraEditors.SvgImageBox svgImageBox1;
        private DevExpress.XtraLayout.LayoutControlItem imageControlItem;
        private DevExpress.XtraLayout.SimpleLabelItem headerLabel;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem3;
        private DevExpress.XtraLayout.SimpleLabelItem messageBodyLabel;
        private DevExpress.XtraLayout.LayoutControlItem linkLabelControlItem;
    }
}
