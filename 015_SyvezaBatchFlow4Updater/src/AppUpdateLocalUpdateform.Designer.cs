namespace Syveza.BatchFlow4.Updater
{
	partial class AppUpdateLocalUpdateform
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

	    #region Windows Form Designer generated code

	    /// <summary>
	    /// Required method for Designer support - do not modify
	    /// the contents of this method with the code editor.
	    /// </summary>
	    private void InitializeComponent()
	    {
			this.lblprogress = new System.Windows.Forms.Label();
			this.progressBar = new System.Windows.Forms.ProgressBar();
			this.lblDownloading = new System.Windows.Forms.Label();
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// lblprogress
			// 
			this.lblprogress.Location = new System.Drawing.Point(29, 137);
			this.lblprogress.Name = "lblprogress";
			this.lblprogress.Size = new System.Drawing.Size(415, 13);
			this.lblprogress.TabIndex = 5;
			this.lblprogress.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// progressBar
			// 
			this.progressBar.Location = new System.Drawing.Point(33, 107);
			this.progressBar.Name = "progressBar";
			this.progressBar.Size = new System.Drawing.Size(415, 23);
			this.progressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
			this.progressBar.TabIndex = 4;
			// 
			// lblDownloading
			// 
			this.lblDownloading.AutoSize = true;
			this.lblDownloading.Font = new System.Drawing.Font("Segoe UI", 24F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblDownloading.Location = new System.Drawing.Point(33, 59);
			this.lblDownloading.Name = "lblDownloading";
			this.lblDownloading.Size = new System.Drawing.Size(387, 45);
			this.lblDownloading.TabIndex = 3;
			this.lblDownloading.Text = "Initiatializing application...";
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.AutoSize = true;
			this.tableLayoutPanel1.ColumnCount = 3;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30F));
			this.tableLayoutPanel1.Controls.Add(this.progressBar, 1, 2);
			this.tableLayoutPanel1.Controls.Add(this.lblDownloading, 1, 1);
			this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 4;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(476, 193);
			this.tableLayoutPanel1.TabIndex = 6;
			// 
			// AppUpdateLocalUpdateform
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			this.AutoSize = true;
			this.BackColor = System.Drawing.Color.White;
			this.ClientSize = new System.Drawing.Size(476, 193);
			this.Controls.Add(this.tableLayoutPanel1);
			this.Controls.Add(this.lblprogress);
			this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "AppUpdateLocalUpdateform";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Initializing application";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AppUpdateLocalUpdateform_FormClosing);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AppUpdateLocalUpdateform_FormClosed);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.tableLayoutPanel1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
	    }
	    #endregion

		private System.ComponentModel.BackgroundWorker _bgWorker;
		private IAppUpdatable _applicationInfo;
		private System.Windows.Forms.Label lblprogress;
		private System.Windows.Forms.ProgressBar progressBar;
		private System.Windows.Forms.Label lblDownloading;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;

		/// <summary>
		/// The path of the new local application
		/// </summary>
		public string NewAppPath = "";

		/// <summary>
		/// if true the new local application is set up or has been updated. false if nothing has been changed
		/// </summary>
		public bool CopyDone = false;
		private string _programFolder = "";
	}
}
