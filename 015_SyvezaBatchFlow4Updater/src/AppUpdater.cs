/*
 * Drives updating of the application: a BackgroundWorker fetches and parses the update XML, a
 * prompt asks the user, a download dialog fetches a zip, and UpdateApplication unpacks it over the
 * install folder, keeping .BAK copies of replaced files, then starts the program again and closes
 * the current one. ValidateStartup handles the per-user local copy through UpdateHelperClass,
 * creates shortcuts after a fresh copy and launches the local executable. Static variants allow a
 * check and download without an IAppUpdatable instance. Shortcuts are written through the Windows
 * Script Host COM library.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using System.Reflection;

using System.Runtime.InteropServices;


using IWshRuntimeLibrary;
using File = System.IO.File;

namespace Syveza.BatchFlow4.Updater
{
	public class AppUpdater
	{
		private IAppUpdatable _applicationInfo;
		private BackgroundWorker _bgWorker;
		public AppUpdater(IAppUpdatable applicationInfo)
		{
			_applicationInfo = applicationInfo;
			_bgWorker = new BackgroundWorker();
			_bgWorker.WorkerSupportsCancellation = true;

			_bgWorker.DoWork += _bgWorker_DoWork;
			_bgWorker.RunWorkerCompleted += _bgWorker_RunWorkerCompleted;
		}


		/// <summary>
		/// Icon and target file names are resolved against the directory of path, not the current
		/// process; the shortcut folder is created when missing. Always returns true, and errors
		/// propagate as exceptions.
		/// </summary>
		private bool createShortCut(string path, ShortCutClass shortCut)
		{
			var programFolderPath = Path.GetDirectoryName(path);
			if (!Directory.Exists(shortCut.Location)) Directory.CreateDirectory(shortCut.Location);

			var shortcutLocation = Path.Combine(shortCut.Location, shortCut.Name + ".lnk");
			var shell = new WshShell();
			
			IWshShortcut shortcut = (IWshShortcut)shell.CreateShortcut(shortcutLocation);

			shortcut.Description = shortCut.Description;
			shortcut.IconLocation = Path.Combine(programFolderPath, shortCut.IconName);
			shortcut.TargetPath = Path.Combine(programFolderPath, shortCut.TargetFileName);
			shortcut.Save();

			return true;
		}

		private bool createShortCuts(string path, List<ShortCutClass> shortCuts)
		{
			foreach (var shortCut in shortCuts)
			{
				createShortCut(path, shortCut);
			}
			return true;
		}
		/// <summary>
		/// Returns false and launches nothing when LocalUpdate reports Error, which covers both a
		/// failed copy and already running from the local folder.
		/// </summary>
		public bool ValidateStartup(string programFolder, List<ShortCutClass> shortCuts)
		{
			var actionResult = UpdateHelperClass.LocalUpdate(_applicationInfo, programFolder);

			if (actionResult.Status == ActionResultStatus.Ok || actionResult.Status == ActionResultStatus.Updated)
			{
				var startPath = actionResult.Entity;

				if (actionResult.Status == ActionResultStatus.Updated)
				{
					//create ShortCut: 
					createShortCuts(startPath, shortCuts);
				}
				// Collapses doubled backslashes while keeping a UNC prefix: \\srv\\app\x.exe
				// becomes \\srv\app\x.exe, and C:\a\\b.exe becomes C:\a\b.exe.
				startPath = startPath.StartsWith("\\\\") ? "\\" + startPath.Substring(1).Replace("\\\\", "\\") : startPath.Replace("\\\\", "\\");
				Process.Start(startPath);
				return true;
			}
			return false;
		}

		public void DoUpdate()
		{
			// Calls made while a check is still running are ignored rather than queued.
			if (!_bgWorker.IsBusy) _bgWorker.RunWorkerAsync( _applicationInfo );
		}

		void _bgWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// Cancelled means DoWork found no XML on the server, so nothing is shown.
			if (!e.Cancelled)
			{
				var versionInfo = (AppUpdateXml)e.Result;
				if (versionInfo != null && versionInfo.IsNewerThen(_applicationInfo.ApplicationAssembly.GetName().Version))
				{
					//new version exists
					var result = new AppUpdateAcceptForm(_applicationInfo, versionInfo).ShowDialog(_applicationInfo.Context);
					// Yes starts the download, Cancel closes the current process's main window,
					// and any other answer leaves the application running unchanged.
					if (result == DialogResult.Yes)
					{
						DownloadUpdate(versionInfo);
					}
					else if (result == DialogResult.Cancel)
					{
						var proc = Process.GetCurrentProcess();
						proc.CloseMainWindow();
						proc.Close();
						proc.Dispose();
					}
				}
			}
		}

		public static AppUpdateXml UpdateExistsOnServer(Uri updateLocation, Assembly application)
		{
			if (!AppUpdateXml.ExistsOnServer(updateLocation)) return null;

			// Uses a fixed application id instead of one from an IAppUpdatable, and returns the
			// entry only when it is newer than the given assembly.
			var versionInfo = AppUpdateXml.Parse(updateLocation, "BatchFlow4Client");
			if (versionInfo != null && versionInfo.IsNewerThen(application.GetName().Version)) return versionInfo;
			return null;
		}

		private void DownloadUpdate(AppUpdateXml update)
		{
			string fullPath = _applicationInfo.ApplicationAssembly.Location;
			string path = Path.GetDirectoryName(fullPath);

			// The download dialog receives the expected MD5 and the install folder; on OK its
			// TempFilePath points at the downloaded archive.
			var downloadForm = new AppUpdateDownloadForm(update.Uri, update.MD5, _applicationInfo.ApplicationIcon, path);
			var dResult = downloadForm.ShowDialog(_applicationInfo.Context);
			// OK installs and exits, Abort reports a cancelled download, and every other result
			// reports a download error.
			if (dResult == DialogResult.OK)
			{
				path = path + "\\" + update.FileName;
				UpdateApplication(downloadForm.TempFilePath, fullPath, path, update.LaunchArgs);
				Application.Exit();
			}
			else if (dResult == DialogResult.Abort)
			{
				MessageBox.Show(GlobalStrings.DownloadCancelledMsgDetails, GlobalStrings.DownloadCancelledMsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
			else
			{
				MessageBox.Show(GlobalStrings.DownloadErrorMsgDetails, GlobalStrings.DownloadErrorMsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}

		public static void DownloadUpdate(AppUpdateXml update, Assembly applicationAssembly, System.Drawing.Icon icon)
		{
			string fullPath = applicationAssembly.Location;
			string path = Path.GetDirectoryName(fullPath);

			// Same flow as the instance overload, but the dialogs have no owner window and the
			// static UpdateApplication is used.
			var downloadForm = new AppUpdateDownloadForm(update.Uri, update.MD5, icon, path);
			var dResult = downloadForm.ShowDialog();
			if (dResult == DialogResult.OK)
			{
				UpdateApplication(downloadForm.TempFilePath, fullPath);
				Application.Exit();
			}
			else if (dResult == DialogResult.Abort)
			{
				MessageBox.Show(GlobalStrings.DownloadCancelledMsgDetails, GlobalStrings.DownloadCancelledMsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
			else
			{
				MessageBox.Show(GlobalStrings.DownloadErrorMsgDetails, GlobalStrings.DownloadErrorMsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}

		public void UpdateApplication(string tempFilePath, string currentPath, string newPath, string launchArgs)
		{
			string errorStep = "0";
				// A fresh GUID-named folder under the temp path keeps each extraction apart from
				// earlier runs.
				string tempPath = Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString());
				DirectoryInfo degug = Directory.CreateDirectory(tempPath);
			string oldFilesPath = Path.GetDirectoryName(currentPath);
			try
			{
				errorStep = "1";
				ZipFile.ExtractToDirectory(tempFilePath, tempPath);
				errorStep = "2";
				DirectoryInfo dir = new DirectoryInfo(tempPath);

				FileInfo[] files = dir.GetFiles("*.*", SearchOption.AllDirectories);
				errorStep = "3";
				foreach (FileInfo file in files)
				{
					errorStep = "4";
					// Maps each extracted file to the same relative place under the install
					// folder, e.g. temp\guid\plugins\a.dll goes to <install>\plugins\a.dll.
					string dirName = file.DirectoryName.Replace(tempPath, "").TrimStart('\\');
					string newFilePath = Path.Combine(Path.Combine(oldFilesPath, dirName), file.Name);
					string backupPath = newFilePath + ".BAK";

					errorStep = "5";
					if (File.Exists(backupPath))
						File.Delete(backupPath);
					errorStep = "6";
					// The current file is renamed to .BAK rather than overwritten, and an older
					// .BAK is deleted first so the move can succeed; this is also why the copy
					// below needs no overwrite flag.
					if (File.Exists(newFilePath))
						File.Move(newFilePath, backupPath);

					errorStep = "7";
					Directory.CreateDirectory(Path.GetDirectoryName(newFilePath));
					File.Copy(file.FullName, newFilePath);
					errorStep = "8";
				}
				//clean up
				File.Delete(tempFilePath);

				Process proc = Process.GetCurrentProcess();
				// currentPath now holds the new executable, so the started process runs the
				// updated version before this one closes its main window.
				Process newProcess = Process.Start(currentPath);
				proc.CloseMainWindow();
				proc.Close();
				proc.Dispose();
			}
			catch (System.Exception e)
			{
				// Any failure is rethrown to the caller after files handled so far have already
				// been replaced and backed up.
				throw e;
			}
		}

		/// <summary>
		/// Same extraction, backup and restart as the public overload, but without the unused
		/// target path and launch arguments.
		/// </summary>
		private static void UpdateApplication(string tempFilePath, string currentPath)
		{
			string errorStep = "0";
			string tempPath = Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString());
			DirectoryInfo degug = Directory.CreateDirectory(tempPath);
			string oldFilesPath = Path.GetDirectoryName(currentPath);
			try
			{
				errorStep = "1";
				ZipFile.ExtractToDirectory(tempFilePath, tempPath);
				errorStep = "2";
				DirectoryInfo dir = new DirectoryInfo(tempPath);

				FileInfo[] files = dir.GetFiles("*.*", SearchOption.AllDirectories);
				errorStep = "3";
				foreach (FileInfo file in files)
				{
					errorStep = "4";
					string dirName = file.DirectoryName.Replace(tempPath, "").TrimStart('\\');
					var repPath = Path.Combine(oldFilesPath, dirName);
					string newFilePath = Path.Combine(Path.Combine(oldFilesPath, dirName), file.Name);
					string backupPath = newFilePath + ".BAK";

					errorStep = "5";
					if (File.Exists(backupPath))
						File.Delete(backupPath);
					errorStep = "6 " + newFilePath; 
					if (File.Exists(newFilePath))
						File.Move(newFilePath, backupPath);

					errorStep = "7";
					Directory.CreateDirectory(repPath);
					File.Copy(file.FullName, newFilePath);
					errorStep = "8";
				}
				//clean up
				File.Delete(tempFilePath);

				errorStep = "9" + currentPath;
				Process proc = Process.GetCurrentProcess();
				Process newProcess = Process.Start(currentPath);
				proc.CloseMainWindow();
				proc.Close();
				proc.Dispose();
			}
			catch (System.Exception e)
			{
				throw e;
			}
		}

		/// <summary>
		/// Runs on the worker thread; setting Cancel when the XML is missing makes the completed
		/// handler skip the prompt, and a null Result from Parse is also ignored there.
		/// </summary>
		void _bgWorker_DoWork(object sender, DoWorkEventArgs e)
		{
			var applicationInfo = (IAppUpdatable)e.Argument;

			if (!AppUpdateXml.ExistsOnServer(applicationInfo.UpdateXmlLocation))
			{
				e.Cancel = true;
				return;
			}
			e.Result = AppUpdateXml.Parse(applicationInfo.UpdateXmlLocation, applicationInfo.ApplicationID);

		}

	}
}
