using Infragistics.Win.UltraWinListView;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.ManuelFlow.Controls
{
    partial class ctrlManuelFlowEdit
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
            Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn ultraListViewSubItemColumn1 = new Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("DisplayName");
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctrlManuelFlowEdit));
            this.lblUser = new System.Windows.Forms.Label();
            this.lvUsersAdded = new Infragistics.Win.UltraWinListView.UltraListView();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.lblFlowType = new System.Windows.Forms.Label();
            this.cboFlowType = new System.Windows.Forms.ComboBox();
            this.lblMinApproveCount = new System.Windows.Forms.Label();
            this.btnAddUser = new System.Windows.Forms.Button();
            this.numMinApprovers = new System.Windows.Forms.NumericUpDown();
            this.lueUsers = new DevExpress.XtraEditors.LookUpEdit();
            ((System.ComponentModel.ISupportInitialize)(this.lvUsersAdded)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numMinApprovers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueUsers.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lblUser
            // 
            this.lblUser.AutoSize = true;
            this.lblUser.Location = new System.Drawing.Point(11, 15);
            this.lblUser.Margin = new System.Windows.Forms.Padding(3);
            this.lblUser.Name = "lblUser";
            this.lblUser.Size = new System.Drawing.Size(54, 13);
            this.lblUser.TabIndex = 101;
            this.lblUser.Text = "_AddUser";
            this.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lvUsersAdded
            // 
            this.lvUsersAdded.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lvUsersAdded.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.False;
            this.lvUsersAdded.Location = new System.Drawing.Point(14, 64);
            this.lvUsersAdded.Name = "lvUsersAdded";
            this.lvUsersAdded.Size = new System.Drawing.Size(502, 217);
            ultraListViewSubItemColumn1.Key = "DisplayName";
            this.lvUsersAdded.SubItemColumns.AddRange(new Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn[] {
            ultraListViewSubItemColumn1});
            this.lvUsersAdded.TabIndex = 2;
            this.lvUsersAdded.Text = "ultraListView1";
            this.lvUsersAdded.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details;
            this.lvUsersAdded.ViewSettingsList.ImageList = this.imageList1;
            this.lvUsersAdded.DoubleClick += new System.EventHandler(this.lvUsersAdded_DoubleClick);
            this.lvUsersAdded.KeyDown += new System.Windows.Forms.KeyEventHandler(this.lvUsersAdded_KeyDown);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "user2.png");
            // 
            // lblFlowType
            // 
            this.lblFlowType.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblFlowType.AutoSize = true;
            this.lblFlowType.Location = new System.Drawing.Point(11, 321);
            this.lblFlowType.Margin = new System.Windows.Forms.Padding(3);
            this.lblFlowType.Name = "lblFlowType";
            this.lblFlowType.Size = new System.Drawing.Size(56, 13);
            this.lblFlowType.TabIndex = 103;
            this.lblFlowType.Text = "_flowType";
            this.lblFlowType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblFlowType.Visible = false;
            // 
            // cboFlowType
            // 
            this.cboFlowType.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.cboFlowType.FormattingEnabled = true;
            this.cboFlowType.Location = new System.Drawing.Point(379, 321);
            this.cboFlowType.Name = "cboFlowType";
            this.cboFlowType.Size = new System.Drawing.Size(136, 21);
            this.cboFlowType.TabIndex = 104;
            this.cboFlowType.Visible = false;
            // 
            // lblMinApproveCount
            // 
            this.lblMinApproveCount.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblMinApproveCount.AutoSize = true;
            this.lblMinApproveCount.Location = new System.Drawing.Point(11, 291);
            this.lblMinApproveCount.Margin = new System.Windows.Forms.Padding(3);
            this.lblMinApproveCount.Name = "lblMinApproveCount";
            this.lblMinApproveCount.Size = new System.Drawing.Size(99, 13);
            this.lblMinApproveCount.TabIndex = 106;
            this.lblMinApproveCount.Text = "_minNumApprovers";
            this.lblMinApproveCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnAddUser
            // 
            this.btnAddUser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAddUser.Location = new System.Drawing.Point(493, 35);
            this.btnAddUser.Name = "btnAddUser";
            this.btnAddUser.Size = new System.Drawing.Size(22, 22);
            this.btnAddUser.TabIndex = 1;
            this.btnAddUser.TabStop = false;
            this.btnAddUser.Text = "+";
            this.btnAddUser.UseVisualStyleBackColor = true;
            this.btnAddUser.Click += new System.EventHandler(this.button1_Click);
            // 
            // numMinApprovers
            // 
            this.numMinApprovers.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.numMinApprovers.Location = new System.Drawing.Point(408, 289);
            this.numMinApprovers.Name = "numMinApprovers";
            this.numMinApprovers.Size = new System.Drawing.Size(107, 20);
            this.numMinApprovers.TabIndex = 3;
            this.numMinApprovers.ValueChanged += new System.EventHandler(this.numMinApprovers_ValueChanged);
            // 
            // lueUsers
            // 
            this.lueUsers.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lueUsers.Location = new System.Drawing.Point(14, 36);
            this.lueUsers.Name = "lueUsers";
            this.lueUsers.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lueUsers.Properties.NullText = "";
            this.lueUsers.Size = new System.Drawing.Size(473, 20);
            this.lueUsers.TabIndex = 0;
            this.lueUsers.Popup += new System.EventHandler(this.lueUsers_Popup);
            this.lueUsers.CloseUp += new DevExpress.XtraEditors.Controls.CloseUpEventHandler(this.lueUsers_CloseUp);
            this.lueUsers.KeyDown += new System.Windows.Forms.KeyEventHandler(this.lueUsers_KeyDown);
            // 
            // ctrlManuelFlowEdit
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.lueUsers);
            this.Controls.Add(this.numMinApprovers);
            this.Controls.Add(this.btnAddUser);
            this.Controls.Add(this.lblMinApproveCount);
            this.Controls.Add(this.cboFlowType);
            this.Controls.Add(this.lblFlowType);
            this.Controls.Add(this.lvUsersAdded);
            this.Controls.Add(this.lblUser);
            this.Name = "ctrlManuelFlowEdit";
            this.Size = new System.Drawing.Size(526, 315);
            this.Load += ctrlManuelFlowEdit_Load;
            ((System.ComponentModel.ISupportInitialize)(this.lvUsersAdded)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numMinApprovers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueUsers.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Label lblUser;
        private UltraListView lvUsersAdded;
        private Label lblFlowType;
        private ComboBox cboFlowType;
        private Label lblMinApproveCount;
        private Button btnAddUser;
        private ImageList imageList1;
        internal NumericUpDown numMinApprovers;
        private DevExpress.XtraEditors.LookUpEdit lueUsers;
    }
}
