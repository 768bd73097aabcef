/*
 * Downloads an update into a randomly named file in the given folder, checks the file's MD5 on a
 * background worker, and then closes with a DialogResult. The constructor starts the download
 * straight away. Progress events update the bar and label. When the download completes, the form
 * either closes on error or cancel, or starts the hash check, whose result becomes the
 * DialogResult. Closing the form while the download still runs cancels it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Net;
using System.Windows.Forms;

namespace Syveza.BatchFlow4.Updater
{
	/// <summary>
	/// Downloads an update into a file in the given folder and checks its MD5.
	/// DialogResult: OK when the file matches, Abort when the download was stopped, No when it failed or did not match.
	/// </summary>
	public partial class AppUpdateDownloadForm : Form
	{
		private WebClient _webClient;
		private BackgroundWorker _bgWorker;
		private string _md5;

		/// <summary>
		/// The downloaded file
		/// </summary>
		public string TempFilePath { get; private set; }

		public AppUpdateDownloadForm(Uri location, string md5, Icon programIcon, string path)
		{
			InitializeComponent();
			if (programIcon != null) Icon = programIcon;
			lblDownloading.Text = GlobalStrings.DownloadUpdateLabel;
			_md5 = md5;
			// A random name keeps each download in a fresh file; callers read TempFilePath to find
			// it.
			TempFilePath = Path.Combine(path, Path.GetRandomFileName());

			_bgWorker = new BackgroundWorker();
			_bgWorker.DoWork += _bgWorker_DoWork;
			_bgWorker.RunWorkerCompleted += _bgWorker_RunWorkerCompleted;

			_webClient = new WebClient();
			_webClient.DownloadProgressChanged += _webClient_DownloadProgressChanged;
			_webClient.DownloadFileCompleted += _webClient_DownloadFileCompleted;
			_webClient.DownloadFileAsync(location, TempFilePath);
		}

		void _webClient_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
		{
			progressBar.Value = e.ProgressPercentage;
			// Sizes are shown in whole kilobytes through integer division, so 1500 bytes shows as
			// 1.
			lblprogress.Text = string.Format(GlobalStrings.DownloadProgressLabel, e.BytesReceived / 1024, e.TotalBytesToReceive / 1024);
		}

		void _webClient_DownloadFileCompleted(object sender, AsyncCompletedEventArgs e)
		{
			if (e.Error != null || e.Cancelled)
			{
				// Cancelled wins over an error: a cancelled download answers Abort, a failed one
				// No.
				DialogResult = e.Cancelled ? DialogResult.Abort : DialogResult.No;
				Close();
				return;
			}
			lblDownloading.Text = GlobalStrings.DownlodVerifyLabel;
			progressBar.Style = ProgressBarStyle.Marquee;
			// The hash runs off the UI thread; the marquee style replaces percentages the check
			// cannot give.
			_bgWorker.RunWorkerAsync(new string[] { TempFilePath, _md5 });
		}

		void _bgWorker_DoWork(object sender, DoWorkEventArgs e)
		{
			var args = (string[])e.Argument;
			// Case-insensitive, so an upper-case and a lower-case hex digest of the same bytes
			// match.
			e.Result = string.Equals(Hasher.HashFile(args[0], HashType.MD5), args[1], StringComparison.OrdinalIgnoreCase) ? DialogResult.OK : DialogResult.No;
		}

		void _bgWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// When the hash throws, e.Result is not read, because reading it would rethrow; the
			// answer is No.
			DialogResult = e.Error != null ? DialogResult.No : (DialogResult)e.Result;
			Close();
		}

		private void AppUpdateDownloadForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			// Busy means the user closed the form mid-download.
			if (_webClient.IsBusy)
			{
				_webClient.CancelAsync();
				DialogResult = DialogResult.Abort;
			}
		}
	}
}
