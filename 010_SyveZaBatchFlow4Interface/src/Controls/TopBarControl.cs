/*
 * A top bar for the main window: it shows the active page title and a row of impersonation,
 * feedback, message-history, profile and logout buttons, arranged on a DevExpress layout control.
 * All buttons except feedback only raise a public event, so the hosting form decides what happens.
 * The host drives the bar back through setActivePage, setWorkingAs, the impersonation show/hide
 * pair, the profile enable pair and SetMessageIcon. The feedback button opens a survey link read
 * from the shared session's API client.
 */
using DevExpress.Utils.Svg;
using DevExpress.XtraGrid;
using static Syveza.SharedSession;
using SyveZa.BatchFlow4.Interface.Properties;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class TopBarControl : UserControl
    {
		private DevExpress.XtraLayout.LayoutControl layoutControl1;
		private DevExpress.XtraEditors.SimpleButton btnProfile;
		private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItem3;
		private DevExpress.XtraLayout.SimpleLabelItem lblActivePage;
		private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
		private DevExpress.XtraEditors.SimpleButton btnLogout;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
		private DevExpress.XtraEditors.SimpleButton btnMessageHistory;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
		private DevExpress.XtraEditors.SimpleButton btnShowImpersonationCompanies;
		private DevExpress.XtraLayout.LayoutControlItem layoutImpersonationButton;
		private DevExpress.XtraEditors.SimpleButton btnFeedBack;
		private DevExpress.XtraLayout.LayoutControlItem layoutControlItem4;

		private System.ComponentModel.IContainer components = null;

		public event EventHandler ProfileButtonClicked;

		public event EventHandler LogoutButtonClicked;

		public event EventHandler MessageHistoryButtonClicked;

		public event EventHandler CloseMessageHistory;

		public event EventHandler ShowImpersonationCompanies;

		public TopBarControl()
        {
            InitializeComponent();
            // A width of 0 leaves the width unbounded, so only the height is capped at 50.
            MaximumSize = new Size(0, 50);
            // Runs after InitializeComponent, replacing the designer's sizes with a 0 height, so
            // the gap before the page label stays exactly 375 pixels wide.
            emptySpaceItem1.MaxSize = new Size(375, 0);
            emptySpaceItem1.MinSize = new Size(375, 0);

            // Clears the shared style controller so that the UltraFlat look set on the next line
            // is the one the button uses.
            btnShowImpersonationCompanies.StyleController = null;
            btnShowImpersonationCompanies.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            // Overrides the designer's fixed tooltip with translated text, which is also used as
            // the caption.
            btnFeedBack.ToolTip = Syveza.SharedSession.Session.Translate.GetText("FEEDBACK");
            btnFeedBack.Text = Syveza.SharedSession.Session.Translate.GetText("FEEDBACK");
        }

		public void setActivePage(string pageName)
		{
			this.lblActivePage.Text = pageName;
		}

		public void ShowImpersonationButton()
		{
            btnShowImpersonationCompanies.Visible = true;
			layoutImpersonationButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
		}
		public void HideImpersonationButton()
		{
			btnShowImpersonationCompanies.Visible = false;
			layoutImpersonationButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
		}
		public void setWorkingAs(string WorkingAsText)
		{
			btnShowImpersonationCompanies.Text = WorkingAsText;
			var ctr = btnShowImpersonationCompanies;
            // The comparison is case-insensitive. The designer's default text is "syveza", so a
            // fresh control starts in the highlighted style until setWorkingAs is called.
            if (ctr.Text.ToLower() == "syveza")
                {
				// The border colour set here is the one the Paint handler draws. The designer sets
				// it to transparent, so no border shows until this method runs.
				ctr.Appearance.BorderColor = Color.FromArgb(196,213,0);
				ctr.Appearance.ForeColor = Color.FromArgb(196, 213, 0);
                ctr.ImageOptions.SvgImage = Resources.user_syveza;
            }
            else
            {
				ctr.Appearance.BorderColor = Color.FromArgb(255,255,255);
				ctr.Appearance.ForeColor = Color.FromArgb(255, 255, 255);
                ctr.ImageOptions.SvgImage = Resources.user_normal;
            }      
		}
		private void simpleButton1_Click(object sender, EventArgs e)
		{
			this.ProfileButtonClicked?.Invoke(this, e);
		}

		/// <summary>
		/// Enables the button; setProfileButtonActive disables it. The host calls these two to
		/// switch the profile button on and off.
		/// </summary>
		internal void setProfileButtonInactive()
		{
			this.btnProfile.Enabled = true;
		}

		internal void setProfileButtonActive()
		{
			this.btnProfile.Enabled = false;
		}

		private void btnLogout_Click(object sender, EventArgs e)
		{
			this.LogoutButtonClicked?.Invoke(this, e);
		}

        /// <summary>
        /// Toggles the history view. If the header window found from the parent already holds a
        /// MessageHistoryControl, the close event is raised; otherwise, including when no header
        /// window is found, the open event is raised.
        /// </summary>
        private void btnMessageHistory_Click(object sender, EventArgs e)
        {
			var eventHandler = CloseMessageHistory;
			var headerWindow = DialogControl.GetHeaderWindowControl(this.Parent, typeof(CompanySelectionForm));
			var messageHistory = headerWindow?.Controls.OfType<MessageHistoryControl>().FirstOrDefault();
            if (headerWindow != null && messageHistory != null)
            {
				eventHandler?.Invoke(this, e);
			}
            else
            {
				this.MessageHistoryButtonClicked?.Invoke(this, e);
			}

        }
		/// <summary>
		/// May be called from a non-UI thread, so the icon change is marshalled with Invoke. Before
		/// the handle exists, Invoke would throw, so the image is set directly instead.
		/// </summary>
		internal void SetMessageIcon(bool showNotification)
		{
			if (btnMessageHistory.IsHandleCreated)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					if (showNotification)
					{
						btnMessageHistory.ImageOptions.SvgImage = Resources.new_messages1;
					}
					else
					{
						btnMessageHistory.ImageOptions.SvgImage = Resources.messages1;
					}
				}));
			}
			else
			{
				if (showNotification)
					btnMessageHistory.ImageOptions.SvgImage = Resources.new_messages1;
				else
					btnMessageHistory.ImageOptions.SvgImage = Resources.messages1;
			}
		}

		private void btnShowImpersonationCompanies_Click(object sender, EventArgs e)
		{
			this.ShowImpersonationCompanies?.Invoke(this, e);
        }

        /// <summary>
        /// Draws a 1-pixel outline in the current border colour. Width and height are reduced by 1
        /// because DrawRectangle also paints the right and bottom edge, e.g. a 141×33 area yields a
        /// 140×32 rectangle.
        /// </summary>
        private void btnShowImpersonationCompanies_Paint(object sender, PaintEventArgs e)
        {
			var btn = (DevExpress.XtraEditors.SimpleButton)sender;
            var graphics = e.Graphics;
            var borderRectangle = new Rectangle(e.ClipRectangle.Location, new Size(e.ClipRectangle.Width - 1, e.ClipRectangle.Height - 1));

            graphics.DrawRectangle(new Pen(btn.Appearance.BorderColor), borderRectangle);
        }

        /// <summary>
        /// A language key of exactly "DK" picks the Danish survey link; any other key gets the
        /// English one.
        /// </summary>
        private void btnFeedBack_Click(object sender, EventArgs e)
        {
			string link = null;
			if(Session.Users.CurrentUser.UserInfo.LanguageKey == "DK") link = Session.ApiClient.GetInvoiceConfigurationValueByKey("SURVEY_LINK_DK");
			else link = Session.ApiClient.GetInvoiceConfigurationValueByKey("SURVEY_LINK_EN");

			// Hands the configured link to the shell, which opens it with the default handler.
			Process.Start(link);
        }

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer layout for an 852×49 bar: a 375-pixel empty space, then the page label at
		/// x=375, then the buttons from x=561 to the right edge.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TopBarControl));
			this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
			this.btnShowImpersonationCompanies = new DevExpress.XtraEditors.SimpleButton();
			this.btnMessageHistory = new DevExpress.XtraEditors.SimpleButton();
			this.btnLogout = new DevExpress.XtraEditors.SimpleButton();
			this.btnProfile = new DevExpress.XtraEditors.SimpleButton();
			this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
			this.lblActivePage = new DevExpress.XtraLayout.SimpleLabelItem();
			this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem3 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutImpersonationButton = new DevExpress.XtraLayout.LayoutControlItem();
			this.btnFeedBack = new DevExpress.XtraEditors.SimpleButton();
			this.layoutControlItem4 = new DevExpress.XtraLayout.LayoutControlItem();
			((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
			this.layoutControl1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblActivePage)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutImpersonationButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).BeginInit();
			this.SuspendLayout();
			// 
			// layoutControl1
			// 
			this.layoutControl1.AllowCustomization = false;
			this.layoutControl1.AutoScroll = false;
			this.layoutControl1.Controls.Add(this.btnFeedBack);
			this.layoutControl1.Controls.Add(this.btnShowImpersonationCompanies);
			this.layoutControl1.Controls.Add(this.btnMessageHistory);
			this.layoutControl1.Controls.Add(this.btnLogout);
			this.layoutControl1.Controls.Add(this.btnProfile);
			this.layoutControl1.Dock = DockStyle.Fill;
			this.layoutControl1.Location = new Point(0, 0);
			this.layoutControl1.Margin = new Padding(0);
			this.layoutControl1.Name = "layoutControl1";
			this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(2203, 411, 650, 400);
			this.layoutControl1.Root = this.layoutControlGroup1;
			this.layoutControl1.Size = new Size(852, 49);
			this.layoutControl1.TabIndex = 0;
			this.layoutControl1.Text = "layoutControl1";
			// 
			// btnShowImpersonationCompanies
			// 
			this.btnShowImpersonationCompanies.Appearance.BackColor = Color.Transparent;
			this.btnShowImpersonationCompanies.Appearance.BorderColor = Color.Transparent;
			this.btnShowImpersonationCompanies.Appearance.Font = new Font("Segoe UI Semibold", 12F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
			this.btnShowImpersonationCompanies.Appearance.ForeColor = Color.Transparent;
			this.btnShowImpersonationCompanies.Appearance.Options.UseBackColor = true;
			this.btnShowImpersonationCompanies.Appearance.Options.UseBorderColor = true;
			this.btnShowImpersonationCompanies.Appearance.Options.UseFont = true;
			this.btnShowImpersonationCompanies.Appearance.Options.UseForeColor = true;
			this.btnShowImpersonationCompanies.Cursor = Cursors.Hand;
			this.btnShowImpersonationCompanies.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnShowImpersonationCompanies.ImageOptions.SvgImage = ((SvgImage)(resources.GetObject("btnShowImpersonationCompanies.ImageOptions.SvgImage")));
			this.btnShowImpersonationCompanies.ImageOptions.SvgImageSize = new Size(29, 29);
			this.btnShowImpersonationCompanies.ImeMode = ImeMode.NoControl;
			this.btnShowImpersonationCompanies.Location = new Point(563, 8);
			this.btnShowImpersonationCompanies.MaximumSize = new Size(190, 0);
			this.btnShowImpersonationCompanies.Name = "btnShowImpersonationCompanies";
			this.btnShowImpersonationCompanies.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
			this.btnShowImpersonationCompanies.Size = new Size(141, 33);
			this.btnShowImpersonationCompanies.StyleController = this.layoutControl1;
			this.btnShowImpersonationCompanies.TabIndex = 8;
			this.btnShowImpersonationCompanies.Text = "syveza";
			this.btnShowImpersonationCompanies.Visible = false;
			this.btnShowImpersonationCompanies.Click += new EventHandler(this.btnShowImpersonationCompanies_Click);
			this.btnShowImpersonationCompanies.Paint += new PaintEventHandler(this.btnShowImpersonationCompanies_Paint);
			// 
			// btnMessageHistory
			// 
			this.btnMessageHistory.Appearance.BackColor = Color.Transparent;
			this.btnMessageHistory.Appearance.BorderColor = Color.Transparent;
			this.btnMessageHistory.Appearance.ForeColor = Color.Transparent;
			this.btnMessageHistory.Appearance.Options.UseBackColor = true;
			this.btnMessageHistory.Appearance.Options.UseBorderColor = true;
			this.btnMessageHistory.Appearance.Options.UseForeColor = true;
			this.btnMessageHistory.BackgroundImageLayout = ImageLayout.None;
			this.btnMessageHistory.Cursor = Cursors.Hand;
			this.btnMessageHistory.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnMessageHistory.ImageOptions.SvgImage = ((SvgImage)(resources.GetObject("btnMessageHistory.ImageOptions.SvgImage")));
			this.btnMessageHistory.ImageOptions.SvgImageSize = new Size(29, 29);
			this.btnMessageHistory.ImeMode = ImeMode.NoControl;
			this.btnMessageHistory.Location = new Point(747, 8);
			this.btnMessageHistory.MaximumSize = new Size(29, 0);
			this.btnMessageHistory.Name = "btnMessageHistory";
			this.btnMessageHistory.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
			this.btnMessageHistory.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
			this.btnMessageHistory.Size = new Size(29, 33);
			this.btnMessageHistory.StyleController = this.layoutControl1;
			this.btnMessageHistory.TabIndex = 8;
			this.btnMessageHistory.Click += new EventHandler(this.btnMessageHistory_Click);
			// 
			// btnLogout
			// 
			this.btnLogout.Appearance.BackColor = Color.Transparent;
			this.btnLogout.Appearance.BorderColor = Color.Transparent;
			this.btnLogout.Appearance.ForeColor = Color.Transparent;
			this.btnLogout.Appearance.Options.UseBackColor = true;
			this.btnLogout.Appearance.Options.UseBorderColor = true;
			this.btnLogout.Appearance.Options.UseForeColor = true;
			this.btnLogout.Cursor = Cursors.Hand;
			this.btnLogout.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.True;
			this.btnLogout.ImageOptions.SvgImage = ((SvgImage)(resources.GetObject("btnLogout.ImageOptions.SvgImage")));
			this.btnLogout.ImageOptions.SvgImageSize = new Size(29, 29);
			this.btnLogout.Location = new Point(823, 8);
			this.btnLogout.MaximumSize = new Size(29, 0);
			this.btnLogout.MinimumSize = new Size(35, 0);
			this.btnLogout.Name = "btnLogout";
			this.btnLogout.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
			this.btnLogout.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
			this.btnLogout.Size = new Size(35, 33);
			this.btnLogout.StyleController = this.layoutControl1;
			this.btnLogout.TabIndex = 7;
			this.btnLogout.Click += new EventHandler(this.btnLogout_Click);
			// 
			// btnProfile
			// 
			this.btnProfile.Appearance.BackColor = Color.Transparent;
			this.btnProfile.Appearance.BorderColor = Color.Transparent;
			this.btnProfile.Appearance.ForeColor = Color.Transparent;
			this.btnProfile.Appearance.Options.UseBackColor = true;
			this.btnProfile.Appearance.Options.UseBorderColor = true;
			this.btnProfile.Appearance.Options.UseForeColor = true;
			this.btnProfile.Cursor = Cursors.Hand;
			this.btnProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnProfile.ImageOptions.SvgImage = Resources.user_white;
			this.btnProfile.ImageOptions.SvgImageSize = new Size(29, 29);
			this.btnProfile.Location = new Point(786, 8);
			this.btnProfile.MaximumSize = new Size(29, 0);
			this.btnProfile.Name = "btnProfile";
			this.btnProfile.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
			this.btnProfile.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
			this.btnProfile.Size = new Size(29, 33);
			this.btnProfile.StyleController = this.layoutControl1;
			this.btnProfile.TabIndex = 6;
			this.btnProfile.Click += new EventHandler(this.simpleButton1_Click);
			// 
			// layoutControlGroup1
			// 
			this.layoutControlGroup1.AppearanceGroup.BackColor = Color.FromArgb(0, 87, 124);
			this.layoutControlGroup1.AppearanceGroup.Options.UseBackColor = true;
			this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			this.layoutControlGroup1.GroupBordersVisible = false;
			this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
			this.lblActivePage,
			this.emptySpaceItem1,
			this.layoutControlItem1,
			this.layoutControlItem3,
			this.layoutControlItem2,
			this.layoutImpersonationButton,
			this.layoutControlItem4});
			this.layoutControlGroup1.Name = "Root";
			this.layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.layoutControlGroup1.ShowInCustomizationForm = false;
			this.layoutControlGroup1.Size = new Size(852, 49);
			this.layoutControlGroup1.TextVisible = false;
			// 
			// lblActivePage
			// 
			this.lblActivePage.AllowHotTrack = false;
			this.lblActivePage.AppearanceItemCaption.Font = new Font("Segoe UI", 14.25F);
			this.lblActivePage.AppearanceItemCaption.ForeColor = Color.White;
			this.lblActivePage.AppearanceItemCaption.Options.UseFont = true;
			this.lblActivePage.AppearanceItemCaption.Options.UseForeColor = true;
			this.lblActivePage.Location = new Point(375, 0);
			this.lblActivePage.Name = "lblActivePage";
			this.lblActivePage.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2);
			this.lblActivePage.Size = new Size(186, 49);
			this.lblActivePage.TextSize = new Size(159, 25);
			// 
			// emptySpaceItem1
			// 
			this.emptySpaceItem1.AllowHotTrack = false;
			this.emptySpaceItem1.Location = new Point(0, 0);
			this.emptySpaceItem1.MaxSize = new Size(375, 0);
			this.emptySpaceItem1.MinSize = new Size(375, 10);
			this.emptySpaceItem1.Name = "emptySpaceItem1";
			this.emptySpaceItem1.Size = new Size(375, 49);
			this.emptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.emptySpaceItem1.TextSize = new Size(0, 0);
			// 
			// layoutControlItem1
			// 
			this.layoutControlItem1.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Near;
			this.layoutControlItem1.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
			this.layoutControlItem1.Control = this.btnLogout;
			this.layoutControlItem1.Location = new Point(823, 0);
			this.layoutControlItem1.MaxSize = new Size(45, 43);
			this.layoutControlItem1.MinSize = new Size(29, 43);
			this.layoutControlItem1.Name = "layoutControlItem1";
			this.layoutControlItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.layoutControlItem1.Size = new Size(29, 49);
			this.layoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.layoutControlItem1.TextSize = new Size(0, 0);
			this.layoutControlItem1.TextVisible = false;
			// 
			// layoutControlItem3
			// 
			this.layoutControlItem3.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Center;
			this.layoutControlItem3.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
			this.layoutControlItem3.Control = this.btnProfile;
			this.layoutControlItem3.Location = new Point(784, 0);
			this.layoutControlItem3.MaxSize = new Size(39, 37);
			this.layoutControlItem3.MinSize = new Size(39, 37);
			this.layoutControlItem3.Name = "layoutControlItem3";
			this.layoutControlItem3.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.layoutControlItem3.Size = new Size(39, 49);
			this.layoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.layoutControlItem3.TextSize = new Size(0, 0);
			this.layoutControlItem3.TextVisible = false;
			// 
			// layoutControlItem2
			// 
			this.layoutControlItem2.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.layoutControlItem2.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
			this.layoutControlItem2.Control = this.btnMessageHistory;
			this.layoutControlItem2.Location = new Point(745, 0);
			this.layoutControlItem2.MaxSize = new Size(39, 37);
			this.layoutControlItem2.MinSize = new Size(39, 37);
			this.layoutControlItem2.Name = "layoutControlItem2";
			this.layoutControlItem2.Size = new Size(39, 49);
			this.layoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.layoutControlItem2.TextSize = new Size(0, 0);
			this.layoutControlItem2.TextVisible = false;
			// 
			// layoutImpersonationButton
			// 
			this.layoutImpersonationButton.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.layoutImpersonationButton.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
			this.layoutImpersonationButton.Control = this.btnShowImpersonationCompanies;
			this.layoutImpersonationButton.Location = new Point(561, 0);
			this.layoutImpersonationButton.MaxSize = new Size(250, 37);
			this.layoutImpersonationButton.MinSize = new Size(145, 37);
			this.layoutImpersonationButton.Name = "layoutImpersonationButton";
			this.layoutImpersonationButton.Size = new Size(145, 49);
			this.layoutImpersonationButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.layoutImpersonationButton.TextSize = new Size(0, 0);
			this.layoutImpersonationButton.TextVisible = false;
			// 
			// btnFeedBack
			// 
			this.btnFeedBack.AllowHtmlTextInToolTip = DevExpress.Utils.DefaultBoolean.False;
			this.btnFeedBack.Appearance.BackColor = Color.Transparent;
			this.btnFeedBack.Appearance.BorderColor = Color.Transparent;
			this.btnFeedBack.Appearance.ForeColor = Color.Transparent;
			this.btnFeedBack.Appearance.Options.UseBackColor = true;
			this.btnFeedBack.Appearance.Options.UseBorderColor = true;
			this.btnFeedBack.Appearance.Options.UseForeColor = true;
			this.btnFeedBack.BackgroundImageLayout = ImageLayout.None;
			this.btnFeedBack.Cursor = Cursors.Hand;
			this.btnFeedBack.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnFeedBack.ImageOptions.SvgImage = ((SvgImage)(resources.GetObject("simpleButton1.ImageOptions.SvgImage")));
			this.btnFeedBack.ImageOptions.SvgImageSize = new Size(29, 29);
			this.btnFeedBack.ImeMode = ImeMode.NoControl;
			this.btnFeedBack.Location = new Point(708, 8);
			this.btnFeedBack.MaximumSize = new Size(29, 0);
			this.btnFeedBack.Name = "btnFeedBack";
			this.btnFeedBack.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
			this.btnFeedBack.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
			this.btnFeedBack.Size = new Size(29, 33);
			this.btnFeedBack.StyleController = this.layoutControl1;
			this.btnFeedBack.TabIndex = 9;
			this.btnFeedBack.ToolTip = "Click to provide us feedback on BatchFlow";
			this.btnFeedBack.ToolTipAnchor = DevExpress.Utils.ToolTipAnchor.Object;
			this.btnFeedBack.Click += new EventHandler(this.btnFeedBack_Click);
			// 
			// layoutControlItem4
			// 
			this.layoutControlItem4.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.layoutControlItem4.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
			this.layoutControlItem4.Control = this.btnFeedBack;
			this.layoutControlItem4.Location = new Point(706, 0);
			this.layoutControlItem4.MaxSize = new Size(39, 37);
			this.layoutControlItem4.MinSize = new Size(39, 37);
			this.layoutControlItem4.Name = "layoutControlItem4";
			this.layoutControlItem4.Size = new Size(39, 49);
			this.layoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
			this.layoutControlItem4.TextSize = new Size(0, 0);
			this.layoutControlItem4.TextVisible = false;
			// 
			// TopBarControl
			// 
			this.Controls.Add(this.layoutControl1);
			this.Margin = new Padding(0);
			this.Name = "TopBarControl";
			this.Size = new Size(852, 49);
			((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
			this.layoutControl1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblActivePage)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutImpersonationButton)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).EndInit();
			this.ResumeLayout(false);
		}
    }
}
