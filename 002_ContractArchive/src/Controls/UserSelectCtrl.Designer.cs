namespace ContractArchive.Controls
{
    partial class UserSelectCtrl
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UserSelectCtrl));
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.SplitContainer1 = new System.Windows.Forms.SplitContainer();
            this.lwSel = new System.Windows.Forms.ListView();
            this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.AllUsers = new Syveza.BFOnline.Controls.ctrlSelectUser();
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).BeginInit();
            this.SplitContainer1.Panel1.SuspendLayout();
            this.SplitContainer1.Panel2.SuspendLayout();
            this.SplitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ImageList1
            // 
            this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "user.ico");
            // 
            // SplitContainer1
            // 
            this.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.SplitContainer1.Name = "SplitContainer1";
            // 
            // SplitContainer1.Panel1
            // 
            this.SplitContainer1.Panel1.Controls.Add(this.AllUsers);
            // 
            // SplitContainer1.Panel2
            // 
            this.SplitContainer1.Panel2.Controls.Add(this.lwSel);
            this.SplitContainer1.Size = new System.Drawing.Size(646, 526);
            this.SplitContainer1.SplitterDistance = 359;
            this.SplitContainer1.TabIndex = 2;
            // 
            // lwSel
            // 
            this.lwSel.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.ColumnHeader1});
            this.lwSel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lwSel.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.lwSel.LargeImageList = this.ImageList1;
            this.lwSel.Location = new System.Drawing.Point(0, 0);
            this.lwSel.Name = "lwSel";
            this.lwSel.Size = new System.Drawing.Size(283, 526);
            this.lwSel.SmallImageList = this.ImageList1;
            this.lwSel.TabIndex = 0;
            this.lwSel.UseCompatibleStateImageBehavior = false;
            this.lwSel.View = System.Windows.Forms.View.Details;
            this.lwSel.DoubleClick += new System.EventHandler(this.lwSel_DoubleClick);
            this.lwSel.Resize += new System.EventHandler(this.lwSel_Resize);
            // 
            // AllUsers
            // 
            this.AllUsers.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AllUsers.Location = new System.Drawing.Point(0, 0);
            this.AllUsers.Name = "AllUsers";
            this.AllUsers.Size = new System.Drawing.Size(359, 526);
            this.AllUsers.TabIndex = 0;
            this.AllUsers.onUserSeleted += new Syveza.BFOnline.Controls.ctrlSelectUser.onUserSeletedEventHandler(this.AllUsers_onUserSeleted);
            this.AllUsers.DoubleClick += new System.EventHandler(this.AllUsers_DoubleClick);
            // 
            // UserSelectCtrl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.SplitContainer1);
            this.Name = "UserSelectCtrl";
            this.Size = new System.Drawing.Size(646, 526);
            this.SplitContainer1.Panel1.ResumeLayout(false);
            this.SplitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).EndInit();
            this.SplitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.ImageList ImageList1;
        internal Syveza.BFOnline.Controls.ctrlSelectUser AllUsers;
        internal System.Windows.Forms.SplitContainer SplitContainer1;
        internal System.Windows.Forms.ListView lwSel;
        internal System.Windows.Forms.ColumnHeader ColumnHeader1;
    }
}
