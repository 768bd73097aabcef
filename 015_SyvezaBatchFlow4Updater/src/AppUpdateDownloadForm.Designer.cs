namespace Syveza.BatchFlow4.Updater
{
	partial class AppUpdateDownloadForm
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

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.lblDownloading = new System.Windows.Forms.Label();
			this.progressBar = new System.Windows.Forms.ProgressBar();
			this.lblprogress = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// lblDownloading
			// 
			this.lblDownloading.Location = new System.Drawing.Point(29, 40);
			this.lblDownloading.Name = "lblDownloading";
			this.lblDownloading.Size = new System.Drawing.Size(415, 60);
			this.lblDownloading.TabIndex = 0;
			// 
			// progressBar
			// 
			this.progressBar.Location = new System.Drawing.Point(29, 107);
			this.progressBar.Name = "progressBar";
			this.progressBar.Size = new System.Drawing.Size(415, 23);
			this.progressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
			this.progressBar.TabIndex = 1;
			// 
			// lblprogress
			// 
			this.lblprogress.Location = new System.Drawing.Point(29, 137);
			this.lblprogress.Name = "lblprogress";
			this.lblprogress.Size = new System.Drawing.Size(415, 13);
			this.lblprogress.TabIndex = 2;
			this.lblprogress.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// AppUpdateDownloadForm
			// 
			this.BackColor = System.Drawing.Color.White;
			this.ClientSize = new System.Drawing.Size(476, 193);
			this.Controls.Add(this.lblDownloading);
			this.Controls.Add(this.progressBar);
			this.Controls.Add(this.lblprogress);
			this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "AppUpdateDownloadForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AppUpdateDownloadForm_FormClosed);
			this.ResumeLayout(false);
		}

		#endregion

		private System.Windows.Forms.Label lblDownloading;
		private System.Windows.Forms.ProgressBar progressBar;
		private System.Windows.Forms.Label lblprogress;
	}
}
