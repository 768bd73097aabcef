namespace SyveZa.BatchFlow4.Interface.Controls
{
    partial class CompaniesContainer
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
            DevExpress.Utils.SimpleContextButton simpleContextButton1 = new DevExpress.Utils.SimpleContextButton();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CompaniesContainer));
            DevExpress.Utils.SimpleContextButton simpleContextButton2 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton3 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton4 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton5 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton6 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton7 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton8 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton9 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.Utils.SimpleContextButton simpleContextButton10 = new DevExpress.Utils.SimpleContextButton();
            DevExpress.XtraEditors.TableLayout.ItemTemplateBase itemTemplateBase1 = new DevExpress.XtraEditors.TableLayout.ItemTemplateBase();
            DevExpress.XtraEditors.TableLayout.TableColumnDefinition tableColumnDefinition1 = new DevExpress.XtraEditors.TableLayout.TableColumnDefinition();
            DevExpress.XtraEditors.TableLayout.TableColumnDefinition tableColumnDefinition2 = new DevExpress.XtraEditors.TableLayout.TableColumnDefinition();
            DevExpress.XtraEditors.TableLayout.TemplatedItemElement templatedItemElement1 = new DevExpress.XtraEditors.TableLayout.TemplatedItemElement();
            DevExpress.XtraEditors.TableLayout.TemplatedItemElement templatedItemElement2 = new DevExpress.XtraEditors.TableLayout.TemplatedItemElement();
            DevExpress.XtraEditors.TableLayout.TableRowDefinition tableRowDefinition1 = new DevExpress.XtraEditors.TableLayout.TableRowDefinition();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.imageListBoxControl1 = new DevExpress.XtraEditors.ImageListBoxControl();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.ctxOpenAutomaticallyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ctxDisableOpenAutomaticallyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.companiesSource = new System.Windows.Forms.BindingSource(this.components);
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblCompanyName = new DevExpress.XtraLayout.SimpleLabelItem();
            this.companiesImageControl = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imageListBoxControl1)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.companiesSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanyName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.companiesImageControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.imageListBoxControl1);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(989, 251, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new System.Drawing.Size(560, 110);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // imageListBoxControl1
            // 
            this.imageListBoxControl1.AppearanceHighlight.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.imageListBoxControl1.AppearanceHighlight.BackColor2 = System.Drawing.SystemColors.ActiveCaption;
            this.imageListBoxControl1.AppearanceHighlight.BorderColor = System.Drawing.Color.Transparent;
            this.imageListBoxControl1.AppearanceHighlight.ForeColor = System.Drawing.Color.White;
            this.imageListBoxControl1.AppearanceHighlight.Options.UseBackColor = true;
            this.imageListBoxControl1.AppearanceHighlight.Options.UseBorderColor = true;
            this.imageListBoxControl1.AppearanceHighlight.Options.UseForeColor = true;
            this.imageListBoxControl1.AppearanceSelected.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.imageListBoxControl1.AppearanceSelected.BackColor2 = System.Drawing.SystemColors.ActiveCaption;
            this.imageListBoxControl1.AppearanceSelected.BorderColor = System.Drawing.Color.Transparent;
            this.imageListBoxControl1.AppearanceSelected.ForeColor = System.Drawing.Color.Black;
            this.imageListBoxControl1.AppearanceSelected.Options.UseBackColor = true;
            this.imageListBoxControl1.AppearanceSelected.Options.UseBorderColor = true;
            this.imageListBoxControl1.AppearanceSelected.Options.UseForeColor = true;
            this.imageListBoxControl1.ContextButtonOptions.ItemCursor = System.Windows.Forms.Cursors.Hand;
            this.imageListBoxControl1.ContextButtonOptions.PanelCursor = System.Windows.Forms.Cursors.Hand;
            simpleContextButton1.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton1.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton1.Id = new System.Guid("896041b2-99e6-4ef2-895c-59c97d013531");
            simpleContextButton1.ImageOptionsCollection.ItemNormal.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("resource.SvgImage")));
            simpleContextButton1.ImageOptionsCollection.ItemNormal.SvgImageSize = new System.Drawing.Size(35, 35);
            simpleContextButton1.Name = "favoriteContextButton";
            simpleContextButton1.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton2.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton2.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton2.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton2.AnchorElementId = new System.Guid("896041b2-99e6-4ef2-895c-59c97d013531");
            simpleContextButton2.Id = new System.Guid("875dcb60-a191-4fd8-9b03-451ccfa0e046");
            simpleContextButton2.ImageOptionsCollection.ItemNormal.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("resource.SvgImage1")));
            simpleContextButton2.ImageOptionsCollection.ItemNormal.SvgImageSize = new System.Drawing.Size(35, 35);
            simpleContextButton2.Name = "quickAccessContextButton";
            simpleContextButton2.Visibility = DevExpress.Utils.ContextItemVisibility.Hidden;
            simpleContextButton3.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton3.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton3.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Top;
            simpleContextButton3.AnchorIndent = 5;
            simpleContextButton3.Id = new System.Guid("190ad17d-dc8d-4f82-aa4e-8f3620dee6e0");
            simpleContextButton3.ImageOptionsCollection.ItemNormal.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("resource.SvgImage2")));
            simpleContextButton3.ImageOptionsCollection.ItemNormal.SvgImageSize = new System.Drawing.Size(35, 35);
            simpleContextButton3.Name = "editCountsButton";
            simpleContextButton3.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton4.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton4.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton4.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton4.AnchorElementId = new System.Guid("896041b2-99e6-4ef2-895c-59c97d013531");
            simpleContextButton4.AnchorIndent = 80;
            simpleContextButton4.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton4.AppearanceHover.Font = new System.Drawing.Font("Segoe UI", 15.75F);
            simpleContextButton4.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton4.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton4.AppearanceHover.Options.UseFont = true;
            simpleContextButton4.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton4.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton4.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI", 15.75F);
            simpleContextButton4.AppearanceNormal.ForeColor = System.Drawing.Color.White;
            simpleContextButton4.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton4.AppearanceNormal.Options.UseFont = true;
            simpleContextButton4.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton4.Caption = "+";
            simpleContextButton4.Id = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton4.MaxHeight = 35;
            simpleContextButton4.Name = "addCountContextButton";
            simpleContextButton4.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton4.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton5.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton5.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton5.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton5.AnchorElementId = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton5.AnchorIndent = 3;
            simpleContextButton5.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton5.AppearanceHover.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton5.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton5.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton5.AppearanceHover.Options.UseFont = true;
            simpleContextButton5.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton5.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton5.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton5.AppearanceNormal.ForeColor = System.Drawing.SystemColors.Window;
            simpleContextButton5.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton5.AppearanceNormal.Options.UseFont = true;
            simpleContextButton5.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton5.Caption = "0";
            simpleContextButton5.Id = new System.Guid("af96a5f0-3701-401d-9fba-cf5a67839de0");
            simpleContextButton5.MaxHeight = 35;
            simpleContextButton5.Name = "firstCountButton";
            simpleContextButton5.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton5.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton6.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton6.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton6.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton6.AnchorElementId = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton6.AnchorIndent = 3;
            simpleContextButton6.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton6.AppearanceHover.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton6.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton6.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton6.AppearanceHover.Options.UseFont = true;
            simpleContextButton6.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton6.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton6.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton6.AppearanceNormal.ForeColor = System.Drawing.SystemColors.Window;
            simpleContextButton6.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton6.AppearanceNormal.Options.UseFont = true;
            simpleContextButton6.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton6.Caption = "0";
            simpleContextButton6.Id = new System.Guid("5e876b3f-6c37-40a0-adb9-d06abf3b501a");
            simpleContextButton6.MaxHeight = 35;
            simpleContextButton6.Name = "secondCountButton";
            simpleContextButton6.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton6.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton7.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton7.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton7.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton7.AnchorElementId = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton7.AnchorIndent = 3;
            simpleContextButton7.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton7.AppearanceHover.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton7.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton7.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton7.AppearanceHover.Options.UseFont = true;
            simpleContextButton7.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton7.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton7.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton7.AppearanceNormal.ForeColor = System.Drawing.SystemColors.Window;
            simpleContextButton7.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton7.AppearanceNormal.Options.UseFont = true;
            simpleContextButton7.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton7.Caption = "0";
            simpleContextButton7.Id = new System.Guid("fd5fba8b-8db7-49ce-8567-6851f9472a00");
            simpleContextButton7.MaxHeight = 35;
            simpleContextButton7.Name = "thirdCountButton";
            simpleContextButton7.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton7.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton8.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton8.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton8.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton8.AnchorElementId = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton8.AnchorIndent = 3;
            simpleContextButton8.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton8.AppearanceHover.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton8.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton8.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton8.AppearanceHover.Options.UseFont = true;
            simpleContextButton8.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton8.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton8.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton8.AppearanceNormal.ForeColor = System.Drawing.SystemColors.Window;
            simpleContextButton8.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton8.AppearanceNormal.Options.UseFont = true;
            simpleContextButton8.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton8.Caption = "0";
            simpleContextButton8.Id = new System.Guid("0a8116a7-9d4d-4996-b029-ea95744a0be4");
            simpleContextButton8.MaxHeight = 35;
            simpleContextButton8.Name = "fourthCountButton";
            simpleContextButton8.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton8.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton9.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton9.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton9.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Bottom;
            simpleContextButton9.AnchorElementId = new System.Guid("e0dd33fc-f135-4fa8-be22-c3efc264f7f9");
            simpleContextButton9.AnchorIndent = 3;
            simpleContextButton9.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(184)))), ((int)(((byte)(184)))), ((int)(((byte)(184)))));
            simpleContextButton9.AppearanceHover.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton9.AppearanceHover.ForeColor = System.Drawing.Color.White;
            simpleContextButton9.AppearanceHover.Options.UseBackColor = true;
            simpleContextButton9.AppearanceHover.Options.UseFont = true;
            simpleContextButton9.AppearanceHover.Options.UseForeColor = true;
            simpleContextButton9.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(168)))), ((int)(((byte)(167)))), ((int)(((byte)(168)))));
            simpleContextButton9.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI Light", 15.75F);
            simpleContextButton9.AppearanceNormal.ForeColor = System.Drawing.SystemColors.Window;
            simpleContextButton9.AppearanceNormal.Options.UseBackColor = true;
            simpleContextButton9.AppearanceNormal.Options.UseFont = true;
            simpleContextButton9.AppearanceNormal.Options.UseForeColor = true;
            simpleContextButton9.Caption = "0";
            simpleContextButton9.Id = new System.Guid("4b43e600-f4de-4b6c-9cf2-c3e0ff7e5320");
            simpleContextButton9.MaxHeight = 35;
            simpleContextButton9.Name = "fifthCountButton";
            simpleContextButton9.Padding = new System.Windows.Forms.Padding(15, 0, 15, 5);
            simpleContextButton9.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            simpleContextButton10.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
            simpleContextButton10.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Bottom;
            simpleContextButton10.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True;
            simpleContextButton10.AnchorAlignment = DevExpress.Utils.AnchorAlignment.Top;
            simpleContextButton10.AnchorIndent = 25;
            simpleContextButton10.AnchorOffset = new System.Drawing.Point(0, 5);
            simpleContextButton10.AppearanceHover.Font = new System.Drawing.Font("Segoe UI", 14.25F, System.Drawing.FontStyle.Bold);
            simpleContextButton10.AppearanceHover.Options.UseFont = true;
            simpleContextButton10.AppearanceNormal.Font = new System.Drawing.Font("Segoe UI", 14.25F, System.Drawing.FontStyle.Bold);
            simpleContextButton10.AppearanceNormal.Options.UseFont = true;
            simpleContextButton10.AppearanceNormal.Options.UseTextOptions = true;
            simpleContextButton10.AppearanceNormal.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            simpleContextButton10.Caption = "<p style=\"border:3px; border-style:solid; border-color:#A2195B; padding: 1em;\">Unpaid invoices</p>";
            simpleContextButton10.Id = new System.Guid("e67312d8-d511-4b98-acc8-213b3fff3aed");
            simpleContextButton10.Name = "missingPaymentButton";
            simpleContextButton10.Padding = new System.Windows.Forms.Padding(2, 0, 2, 0);
            simpleContextButton10.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
            this.imageListBoxControl1.ContextButtons.AddRange(new DevExpress.Utils.ContextItem[] {
            simpleContextButton1,
            simpleContextButton2,
            simpleContextButton3,
            simpleContextButton4,
            simpleContextButton5,
            simpleContextButton6,
            simpleContextButton7,
            simpleContextButton8,
            simpleContextButton9,
            simpleContextButton10});
            this.imageListBoxControl1.ContextMenuStrip = this.contextMenuStrip1;
            this.imageListBoxControl1.DataSource = this.companiesSource;
            this.imageListBoxControl1.HotTrackItems = true;
            this.imageListBoxControl1.ItemAutoHeight = true;
            this.imageListBoxControl1.ItemHeight = 56;
            this.imageListBoxControl1.Location = new System.Drawing.Point(3, 48);
            this.imageListBoxControl1.Margin = new System.Windows.Forms.Padding(0);
            this.imageListBoxControl1.MinimumSize = new System.Drawing.Size(0, 56);
            this.imageListBoxControl1.Name = "imageListBoxControl1";
            this.imageListBoxControl1.SelectionMode = System.Windows.Forms.SelectionMode.None;
            this.imageListBoxControl1.ShowFocusRect = false;
            this.imageListBoxControl1.Size = new System.Drawing.Size(554, 59);
            this.imageListBoxControl1.StyleController = this.layoutControl1;
            this.imageListBoxControl1.TabIndex = 4;
            tableColumnDefinition1.Length.Value = 32D;
            tableColumnDefinition2.Length.Value = 320D;
            tableColumnDefinition2.PaddingLeft = 5;
            tableColumnDefinition2.PaddingRight = 5;
            itemTemplateBase1.Columns.Add(tableColumnDefinition1);
            itemTemplateBase1.Columns.Add(tableColumnDefinition2);
            templatedItemElement1.FieldName = "ImageMember";
            templatedItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter;
            templatedItemElement1.ImageOptions.ImageSize = new System.Drawing.Size(45, 45);
            templatedItemElement1.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.TileControlImageToTextAlignment.Left;
            templatedItemElement1.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.organization_filled;
            templatedItemElement1.ImageOptions.SvgImageSize = new System.Drawing.Size(45, 45);
            templatedItemElement1.StretchHorizontal = true;
            templatedItemElement1.StretchVertical = true;
            templatedItemElement1.Text = "ImageMember";
            templatedItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter;
            templatedItemElement2.Appearance.Hovered.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            templatedItemElement2.Appearance.Hovered.Options.UseFont = true;
            templatedItemElement2.Appearance.Normal.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            templatedItemElement2.Appearance.Normal.Options.UseFont = true;
            templatedItemElement2.Appearance.Pressed.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            templatedItemElement2.Appearance.Pressed.Options.UseFont = true;
            templatedItemElement2.Appearance.Selected.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            templatedItemElement2.Appearance.Selected.Options.UseFont = true;
            templatedItemElement2.ColumnIndex = 1;
            templatedItemElement2.FieldName = "DisplayName";
            templatedItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter;
            templatedItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze;
            templatedItemElement2.Text = "DisplayName";
            templatedItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft;
            itemTemplateBase1.Elements.Add(templatedItemElement1);
            itemTemplateBase1.Elements.Add(templatedItemElement2);
            itemTemplateBase1.Name = "CompanySelectionTemplate";
            tableRowDefinition1.Length.Value = 55D;
            itemTemplateBase1.Rows.Add(tableRowDefinition1);
            this.imageListBoxControl1.Templates.Add(itemTemplateBase1);
            this.imageListBoxControl1.DrawItem += new DevExpress.XtraEditors.ListBoxDrawItemEventHandler(this.imageListBoxControl1_DrawItem);
            this.imageListBoxControl1.ContextButtonClick += new DevExpress.Utils.ContextItemClickEventHandler(this.imageListBoxControl1_ContextButtonClick);
            this.imageListBoxControl1.CustomizeContextItem += new DevExpress.XtraEditors.ViewInfo.ListBoxControlContextButtonCustomizeEventHandler(this.imageListBoxControl1_CustomizeContextItem);
            this.imageListBoxControl1.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.imageListBoxControl1_MouseDoubleClick);
            this.imageListBoxControl1.MouseEnter += new System.EventHandler(this.imageListBoxControl1_MouseEnter);
            this.imageListBoxControl1.MouseLeave += new System.EventHandler(this.imageListBoxControl1_MouseLeave);
            this.imageListBoxControl1.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.imageListBoxControl1_MouseWheel);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ctxOpenAutomaticallyToolStripMenuItem,
            this.ctxDisableOpenAutomaticallyToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(232, 48);
            this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
            this.contextMenuStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.contextMenuStrip1_ItemClicked);
            // 
            // ctxOpenAutomaticallyToolStripMenuItem
            // 
            this.ctxOpenAutomaticallyToolStripMenuItem.Name = "ctxOpenAutomaticallyToolStripMenuItem";
            this.ctxOpenAutomaticallyToolStripMenuItem.Size = new System.Drawing.Size(231, 22);
            this.ctxOpenAutomaticallyToolStripMenuItem.Text = "ctxOpenAutomatically";
            // 
            // ctxDisableOpenAutomaticallyToolStripMenuItem
            // 
            this.ctxDisableOpenAutomaticallyToolStripMenuItem.Name = "ctxDisableOpenAutomaticallyToolStripMenuItem";
            this.ctxDisableOpenAutomaticallyToolStripMenuItem.Size = new System.Drawing.Size(231, 22);
            this.ctxDisableOpenAutomaticallyToolStripMenuItem.Text = "ctxDisableOpenAutomatically";
            // 
            // Root
            // 
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblCompanyName,
            this.companiesImageControl});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
            this.Root.Size = new System.Drawing.Size(560, 110);
            this.Root.TextVisible = false;
            // 
            // lblCompanyName
            // 
            this.lblCompanyName.AllowHotTrack = false;
            this.lblCompanyName.AppearanceItemCaption.Font = new System.Drawing.Font("Segoe UI Semibold", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblCompanyName.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.lblCompanyName.AppearanceItemCaption.Options.UseFont = true;
            this.lblCompanyName.AppearanceItemCaption.Options.UseForeColor = true;
            this.lblCompanyName.CustomizationFormText = "companyName";
            this.lblCompanyName.Location = new System.Drawing.Point(0, 0);
            this.lblCompanyName.Name = "lblCompanyName";
            this.lblCompanyName.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            this.lblCompanyName.Size = new System.Drawing.Size(558, 45);
            this.lblCompanyName.Spacing = new DevExpress.XtraLayout.Utils.Padding(10, 0, 0, 0);
            this.lblCompanyName.Text = "companyName";
            this.lblCompanyName.TextSize = new System.Drawing.Size(131, 25);
            // 
            // companiesImageControl
            // 
            this.companiesImageControl.Control = this.imageListBoxControl1;
            this.companiesImageControl.Location = new System.Drawing.Point(0, 45);
            this.companiesImageControl.Name = "companiesImageControl";
            this.companiesImageControl.Size = new System.Drawing.Size(558, 63);
            this.companiesImageControl.TextSize = new System.Drawing.Size(0, 0);
            this.companiesImageControl.TextVisible = false;
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.Control = this.imageListBoxControl1;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 33);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Size = new System.Drawing.Size(558, 75);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // CompaniesContainer
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.BackColor = System.Drawing.Color.Silver;
            this.Controls.Add(this.layoutControl1);
            this.Margin = new System.Windows.Forms.Padding(0, 0, 0, 5);
            this.MinimumSize = new System.Drawing.Size(560, 110);
            this.Name = "CompaniesContainer";
            this.Size = new System.Drawing.Size(560, 110);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.imageListBoxControl1)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.companiesSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCompanyName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.companiesImageControl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.SimpleLabelItem lblCompanyName;
        private DevExpress.XtraEditors.ImageListBoxControl imageListBoxControl1;
        private DevExpress.XtraLayout.LayoutControlItem companiesImageControl;
        private System.Windows.Forms.BindingSource companiesSource;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem ctxOpenAutomaticallyToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem ctxDisableOpenAutomaticallyToolStripMenuItem;
    }
}
