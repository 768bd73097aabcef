namespace SyveZa.BatchFlow4.Controls.CustomList {
    partial class ctrlCustomList {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private DevExpress.Utils.Layout.TablePanel tablePanel1;
        private DevExpress.Utils.Layout.StackPanel stackPanel1;
        private DevExpress.XtraEditors.LabelControl lblItemAmount;
        private DevExpress.XtraEditors.LabelControl lblListAmount;
        private DevExpress.XtraEditors.LabelControl lblStatusLight;
        private DevExpress.Utils.ImageCollection imageCollection1;
        private DevExpress.Utils.ImageCollection imageCollection2;
        private DevExpress.Utils.SvgImageCollection svgImageCollection1;
        private DevExpress.XtraEditors.SimpleButton simpleButton2;
        private DevExpress.Utils.SvgImageCollection svgImageCollection2;
        private DevExpress.XtraEditors.SvgImageBox svgImageBox1;
        private DevExpress.XtraEditors.SvgImageBox svgImageBox2;
        private DevExpress.XtraEditors.LabelControl lblRest;
        private DevExpress.XtraTab.XtraTabControl customListTabs;
        private DevExpress.XtraTab.XtraTabPage xtraTabPage1;
        private DevExpress.XtraTab.XtraTabPage xtraTabPage2;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.Utils.Layout.StackPanel stackPanel2;
        private DevExpress.XtraEditors.SimpleButton btnCreateTemplate;
        private DevExpress.XtraEditors.SimpleButton btnChooseTemplate;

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
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctrlCustomList));
            this.tablePanel1 = new DevExpress.Utils.Layout.TablePanel();
            this.stackPanel2 = new DevExpress.Utils.Layout.StackPanel();
            this.btnCreateTemplate = new DevExpress.XtraEditors.SimpleButton();
            this.btnChooseTemplate = new DevExpress.XtraEditors.SimpleButton();
            this.customListTabs = new DevExpress.XtraTab.XtraTabControl();
            this.xtraTabPage1 = new DevExpress.XtraTab.XtraTabPage();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.stackPanel1 = new DevExpress.Utils.Layout.StackPanel();
            this.simpleButton2 = new DevExpress.XtraEditors.SimpleButton();
            this.svgImageCollection2 = new DevExpress.Utils.SvgImageCollection(this.components);
            this.lblItemAmount = new DevExpress.XtraEditors.LabelControl();
            this.svgImageBox1 = new DevExpress.XtraEditors.SvgImageBox();
            this.lblListAmount = new DevExpress.XtraEditors.LabelControl();
            this.svgImageBox2 = new DevExpress.XtraEditors.SvgImageBox();
            this.lblStatusLight = new DevExpress.XtraEditors.LabelControl();
            this.imageCollection1 = new DevExpress.Utils.ImageCollection(this.components);
            this.lblRest = new DevExpress.XtraEditors.LabelControl();
            this.xtraTabPage2 = new DevExpress.XtraTab.XtraTabPage();
            this.imageCollection2 = new DevExpress.Utils.ImageCollection(this.components);
            this.svgImageCollection1 = new DevExpress.Utils.SvgImageCollection(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.tablePanel1)).BeginInit();
            this.tablePanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.stackPanel2)).BeginInit();
            this.stackPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.customListTabs)).BeginInit();
            this.customListTabs.SuspendLayout();
            this.xtraTabPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.stackPanel1)).BeginInit();
            this.stackPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageCollection2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollection1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollection2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageCollection1)).BeginInit();
            this.SuspendLayout();
            // 
            // tablePanel1
            // 
            this.tablePanel1.Columns.AddRange(new DevExpress.Utils.Layout.TablePanelColumn[] {
            new DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 77.42F),
            new DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 91F)});
            this.tablePanel1.Controls.Add(this.stackPanel2);
            this.tablePanel1.Controls.Add(this.customListTabs);
            this.tablePanel1.Controls.Add(this.stackPanel1);
            this.tablePanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tablePanel1.Location = new System.Drawing.Point(0, 0);
            this.tablePanel1.Name = "tablePanel1";
            this.tablePanel1.Rows.AddRange(new DevExpress.Utils.Layout.TablePanelRow[] {
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 35F),
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 26F)});
            this.tablePanel1.Size = new System.Drawing.Size(929, 365);
            this.tablePanel1.TabIndex = 0;
            // 
            // stackPanel2
            // 
            this.tablePanel1.SetColumn(this.stackPanel2, 1);
            this.stackPanel2.Controls.Add(this.btnCreateTemplate);
            this.stackPanel2.Controls.Add(this.btnChooseTemplate);
            this.stackPanel2.LayoutDirection = DevExpress.Utils.Layout.StackPanelLayoutDirection.RightToLeft;
            this.stackPanel2.Location = new System.Drawing.Point(841, 3);
            this.stackPanel2.Name = "stackPanel2";
            this.tablePanel1.SetRow(this.stackPanel2, 0);
            this.stackPanel2.Size = new System.Drawing.Size(85, 29);
            this.stackPanel2.TabIndex = 2;
            // 
            // btnCreateTemplate
            // 
            this.btnCreateTemplate.Appearance.BackColor = System.Drawing.Color.White;
            this.btnCreateTemplate.Appearance.BorderColor = System.Drawing.Color.White;
            this.btnCreateTemplate.Appearance.ForeColor = System.Drawing.Color.Black;
            this.btnCreateTemplate.Appearance.Options.UseBackColor = true;
            this.btnCreateTemplate.Appearance.Options.UseBorderColor = true;
            this.btnCreateTemplate.Appearance.Options.UseForeColor = true;
            this.btnCreateTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnCreateTemplate.ImageOptions.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("btnCreateTemplate.ImageOptions.SvgImage")));
            this.btnCreateTemplate.ImageOptions.SvgImageSize = new System.Drawing.Size(24, 24);
            this.btnCreateTemplate.Location = new System.Drawing.Point(50, 3);
            this.btnCreateTemplate.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat;
            this.btnCreateTemplate.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCreateTemplate.Name = "btnCreateTemplate";
            this.btnCreateTemplate.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnCreateTemplate.Size = new System.Drawing.Size(32, 23);
            this.btnCreateTemplate.TabIndex = 1;
            this.btnCreateTemplate.Visible = false;
            this.btnCreateTemplate.Click += new System.EventHandler(this.btnCreateTemplate_Click);
            // 
            // btnChooseTemplate
            // 
            this.btnChooseTemplate.Appearance.BackColor = System.Drawing.Color.White;
            this.btnChooseTemplate.Appearance.BorderColor = System.Drawing.Color.White;
            this.btnChooseTemplate.Appearance.ForeColor = System.Drawing.Color.Black;
            this.btnChooseTemplate.Appearance.Options.UseBackColor = true;
            this.btnChooseTemplate.Appearance.Options.UseBorderColor = true;
            this.btnChooseTemplate.Appearance.Options.UseForeColor = true;
            this.btnChooseTemplate.AppearanceHovered.BorderColor = System.Drawing.Color.White;
            this.btnChooseTemplate.AppearanceHovered.Options.UseBorderColor = true;
            this.btnChooseTemplate.AppearancePressed.BorderColor = System.Drawing.Color.White;
            this.btnChooseTemplate.AppearancePressed.Options.UseBorderColor = true;
            this.btnChooseTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnChooseTemplate.ImageOptions.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("btnChooseTemplate.ImageOptions.SvgImage")));
            this.btnChooseTemplate.ImageOptions.SvgImageSize = new System.Drawing.Size(24, 24);
            this.btnChooseTemplate.Location = new System.Drawing.Point(7, 3);
            this.btnChooseTemplate.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat;
            this.btnChooseTemplate.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnChooseTemplate.Name = "btnChooseTemplate";
            this.btnChooseTemplate.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnChooseTemplate.Size = new System.Drawing.Size(37, 23);
            this.btnChooseTemplate.TabIndex = 0;
            this.btnChooseTemplate.Text = "Vælg";
            this.btnChooseTemplate.Visible = false;
            this.btnChooseTemplate.Click += new System.EventHandler(this.btnChooseTemplate_Click);
            // 
            // customListTabs
            // 
            this.tablePanel1.SetColumn(this.customListTabs, 0);
            this.tablePanel1.SetColumnSpan(this.customListTabs, 2);
            this.customListTabs.Dock = System.Windows.Forms.DockStyle.Fill;
            this.customListTabs.Location = new System.Drawing.Point(3, 38);
            this.customListTabs.Name = "customListTabs";
            this.tablePanel1.SetRow(this.customListTabs, 1);
            this.customListTabs.SelectedTabPage = this.xtraTabPage1;
            this.customListTabs.Size = new System.Drawing.Size(923, 324);
            this.customListTabs.TabIndex = 1;
            this.customListTabs.TabPages.AddRange(new DevExpress.XtraTab.XtraTabPage[] {
            this.xtraTabPage1});
            this.customListTabs.SelectedPageChanged += new DevExpress.XtraTab.TabPageChangedEventHandler(this.customListTabs_SelectedPageChanged);
            this.customListTabs.Click += new System.EventHandler(this.customListTabs_Click);
            // 
            // xtraTabPage1
            // 
            this.xtraTabPage1.Controls.Add(this.gridControl1);
            this.xtraTabPage1.Name = "xtraTabPage1";
            this.xtraTabPage1.Size = new System.Drawing.Size(921, 299);
            this.xtraTabPage1.Text = "xtraTabPage1";
            // 
            // gridControl1
            // 
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControl1.Location = new System.Drawing.Point(0, 0);
            this.gridControl1.LookAndFeel.UseDefaultLookAndFeel = false;
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(921, 299);
            this.gridControl1.TabIndex = 2;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            this.gridControl1.ProcessGridKey += new System.Windows.Forms.KeyEventHandler(this.gridControl1_ProcessGridKey);
            this.gridControl1.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.gridControl1_PreviewKeyDown);
            // 
            // gridView1
            // 
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsCustomization.AllowQuickHideColumns = false;
            this.gridView1.OptionsFind.FindPanelLocation = DevExpress.XtraGrid.Views.Grid.GridFindPanelLocation.Bottom;
            this.gridView1.OptionsMenu.EnableFooterMenu = false;
            this.gridView1.OptionsSelection.MultiSelect = true;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.RowCellStyle += new DevExpress.XtraGrid.Views.Grid.RowCellStyleEventHandler(this.gridView1_RowCellStyle);
            this.gridView1.CustomRowCellEdit += new DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventHandler(this.gridView1_CustomRowCellEdit);
            this.gridView1.ColumnWidthChanged += new DevExpress.XtraGrid.Views.Base.ColumnEventHandler(this.gridView1_ColumnWidthChanged);
            this.gridView1.PopupMenuShowing += new DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventHandler(this.gridView1_PopupMenuShowing);
            this.gridView1.ShowCustomizationForm += new System.EventHandler(this.gridView1_ShowCustomizationForm);
            this.gridView1.SelectionChanged += new DevExpress.Data.SelectionChangedEventHandler(this.gridView1_SelectionChanged);
            this.gridView1.ShowingEditor += new System.ComponentModel.CancelEventHandler(this.gridView1_ShowingEditor);
            this.gridView1.InitNewRow += new DevExpress.XtraGrid.Views.Grid.InitNewRowEventHandler(this.gridView1_InitNewRow);
            this.gridView1.ShownEditor += new System.EventHandler(this.gridView1_ShownEditor);
            this.gridView1.ColumnPositionChanged += new System.EventHandler(this.gridView1_ColumnPositionChanged);
            this.gridView1.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gridView1_FocusedRowChanged);
            this.gridView1.FocusedColumnChanged += new DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventHandler(this.gridView1_FocusedColumnChanged);
            this.gridView1.CellValueChanged += new DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler(this.gridView1_CellValueChanged);
            this.gridView1.CellValueChanging += new DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler(this.gridView1_CellValueChanging);
            this.gridView1.InvalidRowException += new DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventHandler(this.gridView1_InvalidRowException);
            this.gridView1.RowDeleting += new DevExpress.Data.RowDeletingEventHandler(this.gridView1_RowDeleting);
            this.gridView1.RowDeleted += new DevExpress.Data.RowDeletedEventHandler(this.gridView1_RowDeleted);
            this.gridView1.ValidateRow += new DevExpress.XtraGrid.Views.Base.ValidateRowEventHandler(this.gridView1_ValidateRow);
            this.gridView1.RowUpdated += new DevExpress.XtraGrid.Views.Base.RowObjectEventHandler(this.gridView1_RowUpdated);
            this.gridView1.CustomUnboundColumnData += new DevExpress.XtraGrid.Views.Base.CustomColumnDataEventHandler(this.gridView1_CustomUnboundColumnData);
            this.gridView1.CustomColumnDisplayText += new DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventHandler(this.gridView1_CustomColumnDisplayText);
            this.gridView1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gridView1_KeyDown);
            this.gridView1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.gridView1_KeyPress);
            this.gridView1.LostFocus += new System.EventHandler(this.gridView1_LostFocus);
            this.gridView1.ValidatingEditor += new DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventHandler(this.gridView1_ValidatingEditor);
            // 
            // stackPanel1
            // 
            this.stackPanel1.Appearance.BackColor = System.Drawing.Color.White;
            this.stackPanel1.Appearance.Options.UseBackColor = true;
            this.tablePanel1.SetColumn(this.stackPanel1, 0);
            this.stackPanel1.Controls.Add(this.simpleButton2);
            this.stackPanel1.Controls.Add(this.lblItemAmount);
            this.stackPanel1.Controls.Add(this.svgImageBox1);
            this.stackPanel1.Controls.Add(this.lblListAmount);
            this.stackPanel1.Controls.Add(this.svgImageBox2);
            this.stackPanel1.Controls.Add(this.lblStatusLight);
            this.stackPanel1.Controls.Add(this.lblRest);
            this.stackPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.stackPanel1.Location = new System.Drawing.Point(3, 3);
            this.stackPanel1.Name = "stackPanel1";
            this.tablePanel1.SetRow(this.stackPanel1, 0);
            this.stackPanel1.Size = new System.Drawing.Size(832, 29);
            this.stackPanel1.TabIndex = 0;
            // 
            // simpleButton2
            // 
            this.simpleButton2.Appearance.BorderColor = System.Drawing.Color.Black;
            this.simpleButton2.Appearance.Options.UseBorderColor = true;
            this.simpleButton2.AutoSize = true;
            this.simpleButton2.ImageOptions.ImageIndex = 0;
            this.simpleButton2.ImageOptions.ImageList = this.svgImageCollection2;
            this.simpleButton2.Location = new System.Drawing.Point(3, 0);
            this.simpleButton2.Name = "simpleButton2";
            this.simpleButton2.Size = new System.Drawing.Size(30, 28);
            this.simpleButton2.TabIndex = 4;
            this.simpleButton2.Visible = false;
            this.simpleButton2.Click += new System.EventHandler(this.simpleButton2_Click);
            // 
            // svgImageCollection2
            // 
            this.svgImageCollection2.ImageSize = new System.Drawing.Size(24, 24);
            this.svgImageCollection2.Add("switch-entry", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection2.switch-entry"))));
            this.svgImageCollection2.Add("switch-lineitems", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection2.switch-lineitems"))));
            this.svgImageCollection2.Add("spacer", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection2.spacer"))));
            // 
            // lblItemAmount
            // 
            this.lblItemAmount.Location = new System.Drawing.Point(49, 8);
            this.lblItemAmount.Margin = new System.Windows.Forms.Padding(13, 3, 3, 3);
            this.lblItemAmount.Name = "lblItemAmount";
            this.lblItemAmount.Size = new System.Drawing.Size(55, 13);
            this.lblItemAmount.TabIndex = 1;
            this.lblItemAmount.Text = "Beløb: 0,00";
            // 
            // svgImageBox1
            // 
            this.svgImageBox1.Enabled = false;
            this.svgImageBox1.Location = new System.Drawing.Point(110, 3);
            this.svgImageBox1.Name = "svgImageBox1";
            this.svgImageBox1.Size = new System.Drawing.Size(10, 22);
            this.svgImageBox1.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageBox1.SvgImage")));
            this.svgImageBox1.TabIndex = 5;
            this.svgImageBox1.TabStop = false;
            this.svgImageBox1.Text = "s";
            // 
            // lblListAmount
            // 
            this.lblListAmount.Location = new System.Drawing.Point(126, 8);
            this.lblListAmount.Name = "lblListAmount";
            this.lblListAmount.Size = new System.Drawing.Size(71, 13);
            this.lblListAmount.TabIndex = 0;
            this.lblListAmount.Text = "Konteret: 0,00";
            // 
            // svgImageBox2
            // 
            this.svgImageBox2.Enabled = false;
            this.svgImageBox2.Location = new System.Drawing.Point(203, 3);
            this.svgImageBox2.Name = "svgImageBox2";
            this.svgImageBox2.Size = new System.Drawing.Size(10, 22);
            this.svgImageBox2.SvgImage = ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageBox2.SvgImage")));
            this.svgImageBox2.TabIndex = 6;
            this.svgImageBox2.TabStop = false;
            this.svgImageBox2.Text = "s";
            // 
            // lblStatusLight
            // 
            this.lblStatusLight.ImageOptions.ImageIndex = 0;
            this.lblStatusLight.ImageOptions.Images = this.imageCollection1;
            this.lblStatusLight.ImageOptions.PressedImageIndex = 0;
            this.lblStatusLight.Location = new System.Drawing.Point(219, 5);
            this.lblStatusLight.Name = "lblStatusLight";
            this.lblStatusLight.Padding = new System.Windows.Forms.Padding(0, 2, 0, 0);
            this.lblStatusLight.Size = new System.Drawing.Size(16, 18);
            this.lblStatusLight.TabIndex = 2;
            // 
            // imageCollection1
            // 
            this.imageCollection1.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("imageCollection1.ImageStream")));
            this.imageCollection1.Images.SetKeyName(0, "bullet_ball_glass_green.png");
            this.imageCollection1.Images.SetKeyName(1, "bullet_ball_glass_red.png");
            this.imageCollection1.Images.SetKeyName(2, "bullet_ball_glass_yellow.png");
            // 
            // lblRest
            // 
            this.lblRest.Location = new System.Drawing.Point(241, 8);
            this.lblRest.Name = "lblRest";
            this.lblRest.Size = new System.Drawing.Size(22, 13);
            this.lblRest.TabIndex = 7;
            this.lblRest.Text = "0,00";
            this.lblRest.Click += new System.EventHandler(this.labelControl1_Click);
            // 
            // xtraTabPage2
            // 
            this.xtraTabPage2.Name = "xtraTabPage2";
            this.xtraTabPage2.Size = new System.Drawing.Size(442, 249);
            // 
            // imageCollection2
            // 
            this.imageCollection2.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("imageCollection2.ImageStream")));
            this.imageCollection2.Images.SetKeyName(0, "cancel_16x16.png");
            this.imageCollection2.Images.SetKeyName(1, "attachment_16x16.png");
            this.imageCollection2.Images.SetKeyName(2, "attachmentobject_16x16.png");
            // 
            // svgImageCollection1
            // 
            this.svgImageCollection1.ImageSize = new System.Drawing.Size(10, 10);
            this.svgImageCollection1.Add("attached", "image://svgimages/icon builder/actions_attach.svg");
            this.svgImageCollection1.Add("delete", "image://svgimages/icon builder/actions_deletecircled.svg");
            this.svgImageCollection1.Add("icons8-attach", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection1.icons8-attach"))));
            this.svgImageCollection1.Add("icons8-delete", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection1.icons8-delete"))));
            this.svgImageCollection1.Add("icons8-attach_disabled", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection1.icons8-attach_disabled"))));
            this.svgImageCollection1.Add("icons8-attached", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection1.icons8-attached"))));
            this.svgImageCollection1.Add("icons8-delete-disabled", ((DevExpress.Utils.Svg.SvgImage)(resources.GetObject("svgImageCollection1.icons8-delete-disabled"))));
            // 
            // ctrlCustomList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.tablePanel1);
            this.Name = "ctrlCustomList";
            this.Size = new System.Drawing.Size(929, 365);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ctrlCustomList_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.tablePanel1)).EndInit();
            this.tablePanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.stackPanel2)).EndInit();
            this.stackPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.customListTabs)).EndInit();
            this.customListTabs.ResumeLayout(false);
            this.xtraTabPage1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.stackPanel1)).EndInit();
            this.stackPanel1.ResumeLayout(false);
            this.stackPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageCollection2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageBox2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollection1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCollection2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.svgImageCollection1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        public class MyLocalizer : DevExpress.XtraGrid.Localization.GridLocalizer {
            public override string GetLocalizedString(DevExpress.XtraGrid.Localization.GridStringId id) {
                if (Syveza.SharedSession.Session != null) {
                    switch (id) {
                        case DevExpress.XtraGrid.Localization.GridStringId.CustomizationFormText: return Syveza.SharedSession.Session.Translate.GetText("CUSTOMIZE_TABLE_DRAG_HEADER");
                        case DevExpress.XtraGrid.Localization.GridStringId.MenuColumnColumnCustomization: return Syveza.SharedSession.Session.Translate.GetText("CUSTOMIZE_COLUMNS");
                        case DevExpress.XtraGrid.Localization.GridStringId.MenuColumnHideColumn: return Syveza.SharedSession.Session.Translate.GetText("HIDE_COLUMN");
                        case DevExpress.XtraGrid.Localization.GridStringId.ColumnViewExceptionMessage: return "Vil du ændre de forkerte værdier ?";
                    }
                    return base.GetLocalizedString(id);
                }
                else
                    return base.GetLocalizedString(id);
            }
        }

    }
}
