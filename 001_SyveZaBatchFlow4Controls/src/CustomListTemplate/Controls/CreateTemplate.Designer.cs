namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls {
    partial class CreateTemplate {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose( bool disposing ) {
            if ( disposing && (components != null) ) {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.lblTemplateType = new DevExpress.XtraEditors.LabelControl();
            this.lblTemplateName = new DevExpress.XtraEditors.LabelControl();
            this.rgTemplateType = new DevExpress.XtraEditors.RadioGroup();
            this.tpMain = new DevExpress.Utils.Layout.TablePanel();
            this.chkUseAmount = new DevExpress.XtraEditors.CheckEdit();
            this.lblUseAmount = new DevExpress.XtraEditors.LabelControl();
            this.txtTemplateName = new DevExpress.XtraEditors.TextEdit();
            ((System.ComponentModel.ISupportInitialize)(this.rgTemplateType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.tpMain)).BeginInit();
            this.tpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkUseAmount.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTemplateName.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lblTemplateType
            // 
            this.tpMain.SetColumn(this.lblTemplateType, 0);
            this.lblTemplateType.Location = new System.Drawing.Point(8, 13);
            this.lblTemplateType.Name = "lblTemplateType";
            this.lblTemplateType.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.tpMain.SetRow(this.lblTemplateType, 0);
            this.lblTemplateType.Size = new System.Drawing.Size(49, 13);
            this.lblTemplateType.TabIndex = 0;
            this.lblTemplateType.Text = "<Type:>";
            // 
            // lblTemplateName
            // 
            this.tpMain.SetColumn(this.lblTemplateName, 0);
            this.lblTemplateName.Location = new System.Drawing.Point(8, 57);
            this.lblTemplateName.Margin = new System.Windows.Forms.Padding(3, 10, 3, 3);
            this.lblTemplateName.Name = "lblTemplateName";
            this.lblTemplateName.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.tpMain.SetRow(this.lblTemplateName, 1);
            this.lblTemplateName.Size = new System.Drawing.Size(50, 13);
            this.lblTemplateName.TabIndex = 1;
            this.lblTemplateName.Text = "<Navn:>";
            // 
            // rgTemplateType
            // 
            this.tpMain.SetColumn(this.rgTemplateType, 1);
            this.rgTemplateType.EditValue = 0;
            this.rgTemplateType.Location = new System.Drawing.Point(225, 8);
            this.rgTemplateType.Name = "rgTemplateType";
            this.rgTemplateType.Properties.ColumnIndent = 2;
            this.rgTemplateType.Properties.Columns = 2;
            this.rgTemplateType.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(0)), "Privat"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(1)), "Offentlig")});
            this.rgTemplateType.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Flow;
            this.tpMain.SetRow(this.rgTemplateType, 0);
            this.rgTemplateType.Size = new System.Drawing.Size(789, 24);
            this.rgTemplateType.TabIndex = 1;
            // 
            // tpMain
            // 
            this.tpMain.Columns.AddRange(new DevExpress.Utils.Layout.TablePanelColumn[] {
            new DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 15F),
            new DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 55F)});
            this.tpMain.Controls.Add(this.chkUseAmount);
            this.tpMain.Controls.Add(this.lblUseAmount);
            this.tpMain.Controls.Add(this.txtTemplateName);
            this.tpMain.Controls.Add(this.rgTemplateType);
            this.tpMain.Controls.Add(this.lblTemplateName);
            this.tpMain.Controls.Add(this.lblTemplateType);
            this.tpMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tpMain.Location = new System.Drawing.Point(0, 0);
            this.tpMain.Name = "tpMain";
            this.tpMain.Padding = new System.Windows.Forms.Padding(5);
            this.tpMain.Rows.AddRange(new DevExpress.Utils.Layout.TablePanelRow[] {
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 30F),
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 26F),
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 26F)});
            this.tpMain.Size = new System.Drawing.Size(1022, 148);
            this.tpMain.TabIndex = 0;
            // 
            // chkUseAmount
            // 
            this.chkUseAmount.AutoSizeInLayoutControl = true;
            this.tpMain.SetColumn(this.chkUseAmount, 1);
            this.chkUseAmount.Location = new System.Drawing.Point(225, 109);
            this.chkUseAmount.Margin = new System.Windows.Forms.Padding(3, 8, 3, 3);
            this.chkUseAmount.Name = "chkUseAmount";
            this.chkUseAmount.Properties.Caption = "";
            this.tpMain.SetRow(this.chkUseAmount, 2);
            this.chkUseAmount.Size = new System.Drawing.Size(789, 19);
            this.chkUseAmount.TabIndex = 3;
            // 
            // lblUseAmount
            // 
            this.tpMain.SetColumn(this.lblUseAmount, 0);
            this.lblUseAmount.Location = new System.Drawing.Point(8, 113);
            this.lblUseAmount.Margin = new System.Windows.Forms.Padding(3, 10, 3, 3);
            this.lblUseAmount.Name = "lblUseAmount";
            this.lblUseAmount.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.tpMain.SetRow(this.lblUseAmount, 2);
            this.lblUseAmount.Size = new System.Drawing.Size(72, 13);
            this.lblUseAmount.TabIndex = 5;
            this.lblUseAmount.Text = "<Brug beløb>";
            // 
            // txtTemplateName
            // 
            this.tpMain.SetColumn(this.txtTemplateName, 1);
            this.txtTemplateName.Location = new System.Drawing.Point(225, 53);
            this.txtTemplateName.Margin = new System.Windows.Forms.Padding(3, 8, 3, 3);
            this.txtTemplateName.Name = "txtTemplateName";
            this.txtTemplateName.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
            this.txtTemplateName.Properties.LookAndFeel.UseDefaultLookAndFeel = false;
            this.tpMain.SetRow(this.txtTemplateName, 1);
            this.txtTemplateName.Size = new System.Drawing.Size(789, 22);
            this.txtTemplateName.TabIndex = 2;
            this.txtTemplateName.Leave += new System.EventHandler(this.txtTemplateName_Leave);
            // 
            // CreateTemplate
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tpMain);
            this.Name = "CreateTemplate";
            this.Size = new System.Drawing.Size(1022, 148);
            ((System.ComponentModel.ISupportInitialize)(this.rgTemplateType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.tpMain)).EndInit();
            this.tpMain.ResumeLayout(false);
            this.tpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkUseAmount.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTemplateName.Properties)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private DevExpress.XtraEditors.LabelControl lblTemplateType;
        private DevExpress.XtraEditors.LabelControl lblTemplateName;
        private DevExpress.XtraEditors.RadioGroup rgTemplateType;
        private DevExpress.Utils.Layout.TablePanel tpMain;
        private DevExpress.XtraEditors.CheckEdit chkUseAmount;
        private DevExpress.XtraEditors.TextEdit txtTemplateName;
        private DevExpress.XtraEditors.LabelControl lblUseAmount;
    }
}
