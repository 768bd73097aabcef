using System.Windows.Forms;

namespace Syveza.BatchFlow4.Updater
{
	/// <summary>
	/// Asks whether to install a newer version: Yes downloads it, No skips it, closing the form answers Cancel.
	/// </summary>
	public partial class AppUpdateAcceptForm : Form
	{
		public AppUpdateAcceptForm(IAppUpdatable applicationInfo, AppUpdateXml updateInfo)
		{
			InitializeComponent();
			if (applicationInfo.ApplicationIcon != null) Icon = applicationInfo.ApplicationIcon;
			Text = applicationInfo.ApplicationName + " - " + GlobalStrings.UpdateAvailInstallHeader;
			lblUpdateAvail.Text = GlobalStrings.UpdateAvailText.Replace("#Application#", applicationInfo.ApplicationName);
			lblNewVersion.Text = GlobalStrings.NewVersionLabel + " " + updateInfo.Version;
			lblDescription.Text = GlobalStrings.Description;
			txtDescription.Text = updateInfo.Description;
			btnYes.Text = GlobalStrings.BtnYes;
			btnNo.Text = GlobalStrings.BtnNo;
		}
	}
}
