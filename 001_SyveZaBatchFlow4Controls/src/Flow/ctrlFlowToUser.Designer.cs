namespace SyveZa.BatchFlow4.Controls.Flow
{
    partial class ctrlFlowToUser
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
        /// Required method for Designer support
        /// </summary>
        private void InitializeComponent()
        {
            this.lueUsers = new DevExpress.XtraEditors.LookUpEdit();
            this.lblUserSelect = new DevExpress.XtraEditors.LabelControl();
            this.checkButton1 = new DevExpress.XtraEditors.CheckButton();
            this.rgFlowType = new DevExpress.XtraEditors.RadioGroup();
            ((System.ComponentModel.ISupportInitialize)(this.lueUsers.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgFlowType.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lueUsers
            // 
            this.lueUsers.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lueUsers.Location = new System.Drawing.Point(3, 23);
            this.lueUsers.Name = "lueUsers";
            this.lueUsers.Properties.AppearanceDropDown.Options.UseBorderColor = true;
            this.lueUsers.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.lueUsers.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lueUsers.Properties.NullText = "";
            this.lueUsers.Size = new System.Drawing.Size(551, 20);
            this.lueUsers.TabIndex = 1;
            this.lueUsers.Leave += new System.EventHandler(this.lueUsers_Leave);
            // 
            // lblUserSelect
            // 
            this.lblUserSelect.Location = new System.Drawing.Point(4, 4);
            this.lblUserSelect.Name = "lblUserSelect";
            this.lblUserSelect.Size = new System.Drawing.Size(75, 13);
            this.lblUserSelect.TabIndex = 2;
            this.lblUserSelect.Text = "#Vælg bruger#";
            // 
            // checkButton1
            // 
            this.checkButton1.Location = new System.Drawing.Point(112, 77);
            this.checkButton1.Name = "checkButton1";
            this.checkButton1.Size = new System.Drawing.Size(8, 8);
            this.checkButton1.TabIndex = 4;
            this.checkButton1.Text = "checkButton1";
            // 
            // rgFlowType
            // 
            this.rgFlowType.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.rgFlowType.Location = new System.Drawing.Point(4, 50);
            this.rgFlowType.Name = "rgFlowType";
            this.rgFlowType.Properties.Columns = 1;
            this.rgFlowType.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(0)), "#Valgte bruger godkender dokument(er) på vegne af mig#"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(1)), "#Dokument(er) skal retur til mig efter valgte bruger har godkendt#")});
            this.rgFlowType.Size = new System.Drawing.Size(550, 69);
            this.rgFlowType.TabIndex = 5;
            this.rgFlowType.SelectedIndexChanged += new System.EventHandler(this.radioGroup1_SelectedIndexChanged);
            // 
            // ctrlFlowToUser
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.rgFlowType);
            this.Controls.Add(this.checkButton1);
            this.Controls.Add(this.lblUserSelect);
            this.Controls.Add(this.lueUsers);
            this.Name = "ctrlFlowToUser";
            this.Size = new System.Drawing.Size(557, 127);
            this.Load += new System.EventHandler(this.ctrlFlowToUser_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lueUsers.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgFlowType.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.LookUpEdit lueUsers;
        private DevExpress.XtraEditors.LabelControl lblUserSelect;
        private DevExpress.XtraEditors.CheckButton checkButton1;
        private DevExpress.XtraEditors.RadioGroup rgFlowType;
    }
}
