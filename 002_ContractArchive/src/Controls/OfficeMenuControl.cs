/*
 * Fills a WinForms user control with an Infragistics explorer bar styled as an Outlook navigation
 * pane, holding three control-container groups that the constructor builds once.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinExplorerBar;
using Infragistics.Win.UltraWinToolbars;

namespace ContractArchive.Controls
{
	public class OfficeMenuControl : UserControl
	{
		private UltraExplorerBar ultraExplorerBar1;
		private IContainer components = null;

		public OfficeMenuControl()
		{
			InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			// The explorer bar is released by the base call, since it is a child control.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			UltraExplorerBarGroup ultraExplorerBarGroup1 = new UltraExplorerBarGroup();
			UltraExplorerBarGroup ultraExplorerBarGroup2 = new UltraExplorerBarGroup();
			UltraExplorerBarGroup ultraExplorerBarGroup3 = new UltraExplorerBarGroup();
			this.ultraExplorerBar1 = new UltraExplorerBar();
			((ISupportInitialize)(this.ultraExplorerBar1)).BeginInit();
			this.SuspendLayout();
			// 
			// ultraExplorerBar1
			// 
			this.ultraExplorerBar1.Dock = DockStyle.Fill;
			ultraExplorerBarGroup1.Text = "New Group";
			ultraExplorerBarGroup2.Text = "New Group";
			ultraExplorerBarGroup3.Text = "New Group";
			this.ultraExplorerBar1.Groups.AddRange(new UltraExplorerBarGroup[] {
				ultraExplorerBarGroup1,
				ultraExplorerBarGroup2,
				ultraExplorerBarGroup3});
			this.ultraExplorerBar1.GroupSettings.Style = GroupStyle.ControlContainer;
			this.ultraExplorerBar1.Location = new Point(0, 0);
			this.ultraExplorerBar1.Name = "ultraExplorerBar1";
			this.ultraExplorerBar1.SettingsKey = "";
			this.ultraExplorerBar1.Size = new Size(236, 597);
			this.ultraExplorerBar1.Style = UltraExplorerBarStyle.OutlookNavigationPane;
			this.ultraExplorerBar1.TabIndex = 0;
			// 
			// OfficeMenuControl
			// 
			this.AutoScaleMode = AutoScaleMode.Inherit;
			this.Controls.Add(this.ultraExplorerBar1);
			this.Name = "OfficeMenuControl";
			this.Size = new Size(236, 597);
			((ISupportInitialize)(this.ultraExplorerBar1)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
