namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class DialogControl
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
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.layoutControl2 = new DevExpress.XtraLayout.LayoutControl();
            this.btnOkModal = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancelModal = new DevExpress.XtraEditors.SimpleButton();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutCancelButton = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutOkButton = new DevExpress.XtraLayout.LayoutControlItem();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblHeader = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblMessage = new DevExpress.XtraLayout.SimpleLabelItem();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).BeginInit();
            this.layoutControl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCancelButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutOkButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblHeader)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMessage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.layoutControl2);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(2047, 254, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(448, 240);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // layoutControl2
            // 
            this.layoutControl2.AllowCustomization = false;
            this.layoutControl2.Controls.Add(this.btnOkModal);
            this.layoutControl2.Controls.Add(this.btnCancelModal);
            this.layoutControl2.Location = new System.Drawing.Point(12, 166);
            this.layoutControl2.Name = "layoutControl2";
            this.layoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1745, 460, 650, 400);
            this.layoutControl2.Root = this.layoutControlGroup1;
            this.layoutControl2.Size = new System.Drawing.Size(424, 62);
            this.layoutControl2.TabIndex = 4;
            this.layoutControl2.Text = "layoutControl2";
            // 
            // btnOkModal
            // 
            this.btnOkModal.Appearance.BackColor = System.Drawing.Color.FromArgb(196, 213, 0);
            this.btnOkModal.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnOkModal.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnOkModal.Appearance.Options.UseBackColor = true;
            this.btnOkModal.Appearance.Options.UseFont = true;
            this.btnOkModal.Appearance.Options.UseForeColor = true;
            this.btnOkModal.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnOkModal.Location = new System.Drawing.Point(125, 24);
            this.btnOkModal.MaximumSize = new System.Drawing.Size(130, 0);
            this.btnOkModal.MinimumSize = new System.Drawing.Size(130, 0);
            this.btnOkModal.Name = "btnOkModal";
            this.btnOkModal.Padding = new System.Windows.Forms.Padding(5);
            this.btnOkModal.Size = new System.Drawing.Size(130, 36);
            this.btnOkModal.StyleController = this.layoutControl2;
            this.btnOkModal.TabIndex = 6;
            this.btnOkModal.Text = "Ok";
            this.btnOkModal.Click += new System.EventHandler(this.btnOkModal_Click);
            // 
            // btnCancelModal
            // 
            this.btnCancelModal.Appearance.BackColor = System.Drawing.Color.FromArgb(168, 167, 168);
            this.btnCancelModal.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCancelModal.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnCancelModal.Appearance.Options.UseBackColor = true;
            this.btnCancelModal.Appearance.Options.UseFont = true;
            this.btnCancelModal.Appearance.Options.UseForeColor = true;
            this.btnCancelModal.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCancelModal.Location = new System.Drawing.Point(292, 24);
            this.btnCancelModal.MaximumSize = new System.Drawing.Size(130, 0);
            this.btnCancelModal.MinimumSize = new System.Drawing.Size(130, 0);
            this.btnCancelModal.Name = "btnCancelModal";
            this.btnCancelModal.Padding = new System.Windows.Forms.Padding(5);
            this.btnCancelModal.Size = new System.Drawing.Size(130, 36);
            this.btnCancelModal.StyleController = this.layoutControl2;
            this.btnCancelModal.TabIndex = 5;
            this.btnCancelModal.Text = "Annuller";
            this.btnCancelModal.Visible = false;
            this.btnCancelModal.Click += new System.EventHandler(this.btnCancelModal_Click);
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.layoutControlGroup1.AppearanceGroup.Options.UseBackColor = true;
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutCancelButton,
            this.layoutOkButton});
            this.layoutControlGroup1.Name = "Root";
            this.layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlGroup1.ShowInCustomizationForm = false;
            this.layoutControlGroup1.Size = new System.Drawing.Size(424, 62);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // layoutCancelButton
            // 
            this.layoutCancelButton.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutCancelButton.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutCancelButton.Control = this.btnCancelModal;
            this.layoutCancelButton.Location = new System.Drawing.Point(257, 0);
            this.layoutCancelButton.MaxSize = new System.Drawing.Size(0, 40);
            this.layoutCancelButton.MinSize = new System.Drawing.Size(134, 40);
            this.layoutCancelButton.Name = "layoutCancelButton";
            this.layoutCancelButton.Size = new System.Drawing.Size(167, 62);
            this.layoutCancelButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutCancelButton.TextSize = new System.Drawing.Size(0, 0);
            this.layoutCancelButton.TextVisible = false;
            // 
            // layoutOkButton
            // 
            this.layoutOkButton.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutOkButton.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutOkButton.Control = this.btnOkModal;
            this.layoutOkButton.Location = new System.Drawing.Point(0, 0);
            this.layoutOkButton.MaxSize = new System.Drawing.Size(0, 40);
            this.layoutOkButton.MinSize = new System.Drawing.Size(134, 40);
            this.layoutOkButton.Name = "layoutOkButton";
            this.layoutOkButton.Size = new System.Drawing.Size(257, 62);
            this.layoutOkButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutOkButton.TextSize = new System.Drawing.Size(0, 0);
            this.layoutOkButton.TextVisible = false;
            // 
            // Root
            // 
            this.Root.AllowCustomizeChildren = false;
            this.Root.AppearanceGroup.BackColor = System.Drawing.Color.White;
            this.Root.AppearanceGroup.Options.UseBackColor = true;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblHeader,
            this.lblMessage,
            this.layoutControlItem1});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 2, 10);
            this.Root.Size = new System.Drawing.Size(448, 240);
            this.Root.Spacing = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.Root.TextVisible = false;
            // 
            // lblHeader
            // 
            this.lblHeader.AllowHotTrack = false;
            this.lblHeader.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI", 12F);
            this.lblHeader.AppearanceItemCaption.Options.UseFont = true;
            this.lblHeader.Location = new System.Drawing.Point(0, 0);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 15);
            this.lblHeader.Size = new System.Drawing.Size(424, 38);
            this.lblHeader.TextSize = new System.Drawing.Size(104, 21);
            // 
            // lblMessage
            // 
            this.lblMessage.AllowHotTrack = false;
            this.lblMessage.AppearanceItemCaption.Options.UseTextOptions = true;
            this.lblMessage.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.lblMessage.AppearanceItemCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.None;
            this.lblMessage.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top;
            this.lblMessage.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.lblMessage.AppearanceItemCaptionDisabled.Options.UseTextOptions = true;
            this.lblMessage.AppearanceItemCaptionDisabled.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.lblMessage.AutoSizeMode = DevExpress.XtraLayout.SimpleLabelAutoSizeMode.Vertical;
            this.lblMessage.Location = new System.Drawing.Point(0, 38);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.OptionsPrint.AppearanceItem.Options.UseTextOptions = true;
            this.lblMessage.OptionsPrint.AppearanceItem.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.lblMessage.OptionsPrint.AppearanceItemControl.Options.UseTextOptions = true;
            this.lblMessage.OptionsPrint.AppearanceItemControl.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.lblMessage.OptionsPrint.AppearanceItemText.Options.UseTextOptions = true;
            this.lblMessage.OptionsPrint.AppearanceItemText.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.lblMessage.ShowInCustomizationForm = false;
            this.lblMessage.Size = new System.Drawing.Size(424, 124);
            this.lblMessage.StartNewLine = true;
            this.lblMessage.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize;
            this.lblMessage.TextSize = new System.Drawing.Size(77, 120);
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.AppearanceItemCaption.BackColor = System.Drawing.Color.White;
            this.layoutControlItem1.AppearanceItemCaption.Options.UseBackColor = true;
            this.layoutControlItem1.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutControlItem1.ContentVertAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.layoutControlItem1.Control = this.layoutControl2;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 162);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem1.Size = new System.Drawing.Size(424, 62);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // DialogControl
            // 
            this.Appearance.BackColor = System.Drawing.Color.FromArgb(152, 152, 152);
            this.Appearance.Options.UseBackColor = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.layoutControl1);
            this.MaximumSize = new System.Drawing.Size(448, 240);
            this.Name = "DialogControl";
            this.Size = new System.Drawing.Size(448, 240);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl2)).EndInit();
            this.layoutControl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCancelButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutOkButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblHeader)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMessage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            this.ResumeLayout(false);
        }

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.SimpleLabelItem lblHeader;
        private DevExpress.XtraLayout.SimpleLabelItem lblMessage;
        private DevExpress.XtraLayout.LayoutControl layoutControl2;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private DevExpress.XtraEditors.SimpleButton btnCancelModal;
        private DevExpress.XtraLayout.LayoutControlItem layoutCancelButton;
        private DevExpress.XtraEditors.SimpleButton btnOkModal;
        private DevExpress.XtraLayout.LayoutControlItem layoutOkButton;
    }
}
