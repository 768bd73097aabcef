namespace SyveZa.BatchFlow4.Controls.FieldControls
{
    partial class CtrlDocumentType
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
            this.lookUpList = new DevExpress.XtraEditors.LookUpEdit();
            ((System.ComponentModel.ISupportInitialize)(this.lookUpList.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lookUpList
            // 
            this.lookUpList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lookUpList.Location = new System.Drawing.Point(0, 0);
            this.lookUpList.Name = "lookUpList";
            this.lookUpList.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lookUpList.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", "")});
            this.lookUpList.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSuggest;
            this.lookUpList.Properties.ShowFooter = false;
            this.lookUpList.Properties.ShowHeader = false;
            this.lookUpList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard;
            this.lookUpList.Size = new System.Drawing.Size(374, 20);
            this.lookUpList.TabIndex = 0;
            this.lookUpList.EditValueChanged += new System.EventHandler(this.lookUpList_EditValueChanged);
            // 
            // CtrlDocumentType
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lookUpList);
            this.Name = "CtrlDocumentType";
            this.Size = new System.Drawing.Size(374, 20);
            ((System.ComponentModel.ISupportInitialize)(this.lookUpList.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraEditors.LookUpEdit lookUpList;
    }
}
