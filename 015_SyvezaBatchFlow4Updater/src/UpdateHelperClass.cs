/*
 * Decides synchronously whether the running application must be copied into a per-user folder
 * under LocalApplicationData and does the copy, returning an ActionResult whose Entity is always
 * the local executable path. Status is Updated after a successful copy, Ok when the local copy is
 * already current, and Error when the copy fails or the code already runs from inside the local
 * folder. The decision matches the one made by the local update dialog.
 */
using System;
using System.Linq;
using System.IO;
using System.Diagnostics;
using System.Windows.Forms;

namespace Syveza.BatchFlow4.Updater
{
	public static class UpdateHelperClass
	{
		public static ActionResult<string> LocalUpdate(IAppUpdatable appInfo, string programFolder)
		{
			var currentPath = Path.GetDirectoryName(appInfo.ApplicationAssembly.Location);
			var fileName = "bfonline.exe";
			var localApplicationPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
			var newPath = Path.Combine(localApplicationPath, programFolder);
			var fullName = Path.Combine(newPath, fileName);
			var startPath = fullName;
			var currentVersion = (appInfo).ApplicationAssembly.GetName().Version;
			var localVersion = currentVersion;
			if (File.Exists(fullName))
			{
				// An unparsable ProductVersion throws here and propagates to the caller.
				localVersion = new System.Version(FileVersionInfo.GetVersionInfo(fullName).ProductVersion);
			}


			if (!appInfo.ApplicationAssembly.Location.Contains(localApplicationPath))
			{
				if (!File.Exists(fullName) || currentVersion > localVersion)
				{
					if (copyApplicationToLocalUser(currentPath, newPath))
					{
						return new ActionResult<string>(startPath, ActionResultStatus.Updated);
					}

					return new ActionResult<string>(startPath, ActionResultStatus.Error);
				}

				return new ActionResult<string>(startPath, ActionResultStatus.Ok);
			}

			// Already running from a location containing the LocalApplicationData path reports
			// Error, so ValidateStartup starts nothing.
			return new ActionResult<string>(startPath, ActionResultStatus.Error);
		}


		private static bool copyApplicationToLocalUser(string fromPath, string newPath)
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
					// Relative folder of the file under fromPath; root files give "" and are
					// copied straight into newPath, and existing files are overwritten.
					string dirName = file.DirectoryName.Replace(fromPath,"").TrimStart('\\');
					string newDir = Path.Combine(newPath, dirName);
					Directory.CreateDirectory(newDir);

					string newFilePath = Path.Combine(newDir, file.Name);
					File.Copy(file.FullName, newFilePath,true);
					copieCount++;
					var procentage = (double)copieCount / fileCount * 100;
					int intProcentage = Convert.ToInt32(Math.Round(procentage,0));

				}

				return true;
			}
			catch (Exception e)
			{
				// Any exception during the copy becomes false, which LocalUpdate reports as Error.
				string message = e.Message;
				return false;
			}
		}
	}
}
