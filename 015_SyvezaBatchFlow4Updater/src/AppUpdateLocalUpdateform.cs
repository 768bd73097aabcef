/*
 * Copies the running application's folder into a per-user folder under LocalApplicationData while
 * showing a progress dialog, and closes itself with a result code. The constructor starts a
 * BackgroundWorker that decides whether a copy is needed and copies file by file, pushing
 * percentages to the progress bar on the UI thread. When the worker finishes, the dialog result
 * becomes OK (copied or already current), No (already running from the local folder) or Abort
 * (error, cancellation or failed copy). NewAppPath and CopyDone are written by the worker and are
 * meant to be read after the dialog returns.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Reflection;

namespace Syveza.BatchFlow4.Updater
{
	public partial class AppUpdateLocalUpdateform : Form
	{
		public AppUpdateLocalUpdateform(IAppUpdatable applicationInfo, string programFolder)
	    {
			InitializeComponent();
			_applicationInfo = applicationInfo;
			_programFolder = programFolder;
			if (applicationInfo.ApplicationIcon != null) Icon = applicationInfo.ApplicationIcon;
			Text = applicationInfo.ApplicationName + " - " + GlobalStrings.UpdateLocalHeader;
			lblDownloading.Text = GlobalStrings.UpdateLocalLabel.Replace("#Application#", _applicationInfo.ApplicationName);

			_bgWorker = new BackgroundWorker();
			_bgWorker.WorkerSupportsCancellation = true;
			_bgWorker.DoWork += _bgWorker_DoWork;
			_bgWorker.RunWorkerCompleted += _bgWorker_RunWorkerCompleted;
			// The worker starts inside the constructor, before the form is shown, so the copy can
			// begin as soon as the dialog is created.
			_bgWorker.RunWorkerAsync( new object[] { _applicationInfo, _programFolder } );
	    }

	    void _bgWorker_DoWork(object sender, DoWorkEventArgs e)
	    {
		    var applicationInfo = (IAppUpdatable)((object[])e.Argument)[0];
		    var programFolder = (string)((object[])e.Argument)[1];
		    
		    var currentPath = Path.GetDirectoryName(applicationInfo.ApplicationAssembly.Location);
		    var fileName = "bfonline.exe";
		    var localApplicationPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
		    var newPath = Path.Combine(localApplicationPath, programFolder);
		    var fullName = Path.Combine(newPath, fileName);
			// NewAppPath is set before any copying, so it holds the target path even when no copy
			// happens or the copy fails.
			NewAppPath = fullName;
		    var currentVersion = (applicationInfo).ApplicationAssembly.GetName().Version;
		    var localVersion = currentVersion;
		    if (File.Exists(fullName))
		    {
			    // When the local executable exists, its ProductVersion string must parse as a
			    // Version; if it does not, the exception ends up in e.Error and the dialog closes
			    // with Abort.
			    localVersion = new System.Version(FileVersionInfo.GetVersionInfo(fullName).ProductVersion);
		    }


		    // Running from a location whose path contains the LocalApplicationData path counts as
		    // already running the local copy, so result No is returned without comparing versions.
		    if (!applicationInfo.ApplicationAssembly.Location.Contains(localApplicationPath))
		    {
			    if (!File.Exists(fullName) || currentVersion > localVersion)
			    {
				    if (copyApplicationToLocalUser(currentPath, newPath))
				    {
						CopyDone = true;
					    e.Result = DialogResult.OK;
				    }
				    else
				    {
					    e.Result = null;
				    }
			    }
			    else
			    {
				    e.Result = DialogResult.OK;
			    }

		    }
		    else
		    {
			    e.Result = DialogResult.No;
		    }
	    }

	    private void updateProgressBar(int procentage)
	    {
		    if (progressBar.InvokeRequired)
		    {
			    // Invoke runs the delegate synchronously on the UI thread, where InvokeRequired is
			    // false, so the recursive call sets the value directly.
			    progressBar.Invoke((MethodInvoker)delegate ()
			    {
				    updateProgressBar(procentage);
			    });
		    }
		    else
		    {
			    progressBar.Value = procentage;
			    progressBar.Update();
		    }
		}

	    /// <summary>
	    /// Returns false on any exception, leaving any files already copied in place.
	    /// </summary>
	    private bool copyApplicationToLocalUser(string fromPath, string newPath)
	    {
		    try
		    {
				//Now Create all of the directories
			    DirectoryInfo dir = new DirectoryInfo(fromPath);

			    FileInfo[] files = dir.GetFiles("*.*", SearchOption.AllDirectories);

			    long fileCount = files.Length;
			    long copieCount = 0;
			    foreach (FileInfo file in files)
			    {
				    // Takes the path relative to the source root, e.g. fromPath C:\App and a file
				    // in C:\App\lang becomes "lang"; files at the root give "" and land directly
				    // in newPath.
				    string dirName = file.DirectoryName.Replace(fromPath, "").TrimStart('\\');
				    string newDir = Path.Combine(newPath, dirName);
				    Directory.CreateDirectory(newDir);

				    string newFilePath = Path.Combine(newDir, file.Name);
				    File.Copy(file.FullName, newFilePath, true);
				    copieCount++;
				    // Example: after 1 of 3 files, 33.33 rounds to 33; the last file always gives
				    // 100.
				    var procentage = (double)copieCount / fileCount * 100;
				    int intProcentage = Convert.ToInt32(Math.Round(procentage, 0));
				    updateProgressBar(intProcentage);
				}

				return true;
		    }
		    catch (Exception e)
		    {
			    string message = e.Message;
			    return false;
		    }
		}

		void _bgWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// A null Result means the copy failed, so it is treated like an error; otherwise the
			// OK or No set in DoWork becomes the dialog result.
			DialogResult = (e.Error != null || e.Cancelled || e.Result == null) ? DialogResult.Abort : (DialogResult)e.Result;
			Close();
		}



		private void AppUpdateLocalUpdateform_FormClosing(object sender, FormClosingEventArgs e)
		{
		}

		private void AppUpdateLocalUpdateform_FormClosed(object sender, FormClosedEventArgs e)
		{
			// Closing the form while the worker still runs requests cancellation and reports Abort
			// to the caller.
			if (_bgWorker.IsBusy)
			{
				_bgWorker.CancelAsync();
				DialogResult = DialogResult.Abort;
			}
		}
	}
}
