/*
 * Drives the email-and-password login screen and everything it overlays. doLogin sends the typed
 * credentials to UserLogin, which answers with a string code. An empty code means success: the
 * form logs the login, makes the user the session's CurrentUser, and saves or clears the
 * remember-me data. It then either asks for a phone number, asks for a new password, or opens
 * CompanySelectionForm and hides itself. The codes "verification_required" and
 * "verification_error" put a TwoFactorInputControl over the form, and any other code shows an
 * error message. Each overlay sits above a blurred snapshot that showBackgroundBlur adds and
 * removeBackgroundBlur takes away.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Management;

namespace SyveZa.BatchFlow4.Interface
{
    public partial class LoginForm : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// The company selection form opened after a successful login; its LogoutEvent goes to
        /// Frm_LogoutEvent.
        /// </summary>
        private CompanySelectionForm _frm;
        /// <summary>
        /// Replaced by a new control each time doLogin asks for a verification code.
        /// </summary>
        internal Controls.TwoFactorInputControl twoFactorControl;
        private string _validatedPhoneNumber;

        /// <summary>
        /// Copied into the phoneNumber of every two-factor control that doLogin creates.
        /// </summary>
        private string twoFactorPhoneNumber { get; set; }

        /// <summary>
        /// True means the next click on the password box's button reveals the password; the click
        /// handler flips it on each press.
        /// </summary>
        private bool peakPassword = true;
        /// <summary>
        /// Starts as "UK" and is replaced in LoginForm_Load by getLanguageCode; it sets the caption
        /// language and is passed to ResetPassword.
        /// </summary>
        private string _LanguageKey = "UK";
        /// <summary>
        /// The translated placeholder texts. doLogin and txtEmail_Validated treat a box whose text
        /// equals its placeholder as empty.
        /// </summary>
        private string _emailString = "";
        private string _passwordString = "";
        /// <summary>
        /// The expiry value handed to the two-factor control. A new code request resets it to 600;
        /// a code mismatch reuses the current value.
        /// </summary>
        private int verificationExpireTime = 600;

        /// <summary>
        /// Builds the designer layout first, because the login button it styles only exists after
        /// InitializeComponent.
        /// </summary>
        public LoginForm()
        {
            this.InitializeComponent();

            loginButton.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);

            // Without a style controller, no shared appearance is laid over the UltraFlat style
            // set just above.
            loginButton.StyleController = null;
            loginButton.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// Asks the API client which language key belongs to the current culture name. Null, empty
        /// or a thrown exception all fall back to "UK".
        /// </summary>
        private string getLanguageCode()
        {
            try
            {
                System.Globalization.CultureInfo culture = System.Globalization.CultureInfo.CurrentCulture;
                string languageKey = Syveza.SharedSession.Session.ApiClient.GetLanguageKey_ByCulture(culture.Name);
                if (languageKey != null && languageKey.Length > 0)
                    return languageKey;
                return "UK";
            }
            catch (Exception)
            {
                return "UK";
            }
        }

        /// <summary>
        /// Translate.Language is set before any GetText call, so every caption below uses
        /// _LanguageKey. Callers must therefore set _LanguageKey first. The window title carries
        /// the entry assembly's version number.
        /// </summary>
        private void setCaptions()
        {
            this.Text = string.Format("BatchFlow ({0})", System.Reflection.Assembly.GetEntryAssembly().GetName().Version);
            Syveza.SharedSession.Session.Translate.Language = _LanguageKey;

            _emailString = Syveza.SharedSession.Session.Translate.GetText("EMAIL");
            _passwordString = Syveza.SharedSession.Session.Translate.GetText("PASSWORD");

            rmbMeChk.Text = Syveza.SharedSession.Session.Translate.GetText("LOGIN_REMEMBERME");
            lblForgotPassword.Text = Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LNK_FORGOT_PASSWORD");
            loginButton.Text = Syveza.SharedSession.Session.Translate.GetText("USERLOGIN");

            // Allowing null input lets each box show its translated placeholder while it is empty.
            txtPassword.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
            txtPassword.Properties.NullValuePrompt = _passwordString;
            txtEmail.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
            txtEmail.Properties.NullValuePrompt = _emailString;

            lblErrorText.Text = " ";
        }

        /// <summary>
        /// Pressing Enter in the email box takes the same path as clicking the login button.
        /// </summary>
        private void txtEmail_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
                loginButton_Click(this, EventArgs.Empty);
        }

        /// <summary>
        /// Pressing Enter in the password box takes the same path as clicking the login button.
        /// </summary>
        private void txtPassword_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
                loginButton_Click(this, EventArgs.Empty);
        }

        /// <summary>
        /// Only colours the border and never blocks a login. An empty box, or one showing the
        /// placeholder, gets no red border.
        /// </summary>
        private void txtEmail_Validated(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtEmail.Text) || txtEmail.Text == _emailString)
            {
                txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Transparent;
            }
            else
            {
                Regex emailRegex = new Regex("^([\\w\\.\\-]+)@([\\w\\-]+)((\\.(\\w){2,})+)$");
                string email = txtEmail.Text;
                if (!emailRegex.IsMatch(email))
                    txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
                else
                    txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Transparent;
            }
        }

        /// <summary>
        /// This method is async void, so callers cannot await it. The verificationCode is empty on
        /// a first attempt and holds the typed code when retried from the two-factor control. The
        /// email box is checked before the password box, so an empty email takes focus first.
        /// </summary>
        private async void doLogin(string verificationCode = "")
        {
            if (txtEmail.Text == "" || txtEmail.Text == _emailString)
            {
                txtEmail.Focus();
                return;
            }

            if (txtPassword.Text == "" || txtPassword.Text == _passwordString)
            {
                txtPassword.Focus();
                return;
            }

            // The result is read as a code: "" means success, three verification codes get their
            // own branches, and any other value counts as a failed login.
            string loginResult = UserLogin(txtEmail.Text, txtPassword.Text, verificationCode);
            if (loginResult == "")
            {
                // CreateLoginLog contains no await, so its task is already finished when returned
                // and the code after this line continues on the same thread.
                await CreateLoginLog().ConfigureAwait(false);

                // The user is looked up by the typed email. A new CompanyUser then replaces any
                // earlier CurrentUser in the session.
                Syveza.BFOnline.Library.DTO.User user = Syveza.SharedSession.Session.Users.GetByLogin(txtEmail.Text);
                Syveza.SharedSession.Session.Users.CurrentUser = new Syveza.BFOnline.Library.DTO.CompanyUser();
                Syveza.SharedSession.Session.Users.CurrentUser.UserInfo = user;

                // A non-empty language stored on the user overrides the language taken from the
                // machine.
                if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey.Length > 0)
                    Syveza.SharedSession.Session.Translate.Language = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey;

                // The email and password are encrypted with the same key that autoLoginTry uses to
                // decrypt them, so the two must stay matched.
                Syveza.BFOnline.Library.DTO.RememberMeInfo ri = new Syveza.BFOnline.Library.DTO.RememberMeInfo();
                if (rmbMeChk.Checked)
                {
                    ri.Active = rmbMeChk.Checked;
                    ri.UserName = Syveza.BFOnline.Library.AesOperation.EncryptString("<REMEMBER_ME_KEY>", txtEmail.Text);
                    ri.Password = Syveza.BFOnline.Library.AesOperation.EncryptString("<REMEMBER_ME_KEY>", txtPassword.Text);
                    Syveza.SharedSession.Session.Configuration.SaveRememberMeInfo(ref ri);
                }
                else
                    clearRememberMe();

                // When the login token asks for phone validation, the phone overlay is shown and
                // the method returns. The password-change check and the company form are not
                // reached here; the flow continues in the overlay's event handlers.
                if (Syveza.SharedSession.Session.ApiClient.LoginToken.validatePhone)
                {
                    // Ask the user to confirm a phone number for verification
                    showBackgroundBlur();

                    Controls.EditValidatedPhoneControl editControl = new Controls.EditValidatedPhoneControl();
                    this.Controls.Add(editControl);
                    editControl.Visible = true;
                    // Centres the overlay. For example, an 800×600 form and a 400×200 control give
                    // (200, 200). Anchor None then keeps it centred when the form is resized.
                    editControl.Location = new System.Drawing.Point(this.Width / 2 - editControl.Width / 2, this.Height / 2 - editControl.Height / 2);
                    editControl.Anchor = AnchorStyles.None;

                    editControl.UpdateValidatedPhone += new EventHandler<Controls.UpdateValidatedPhoneArgs>(EditControl_UpdateValidatedPhone);
                    editControl.CancelButtonClicked += new EventHandler(EditControl_CancelButtonClicked);

                    // The overlay is prefilled with the validated phone if there is one, otherwise
                    // the plain phone, otherwise nothing.
                    if (!string.IsNullOrEmpty(Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone))
                        editControl.ExamplePhoneNumber = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone;
                    else if (!string.IsNullOrEmpty(Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Phone))
                        editControl.ExamplePhoneNumber = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Phone;

                    editControl.initialize();
                    editControl.BringToFront();
                    return;
                }

                // A user flagged to change password gets a full-form ChangePassword page and does
                // not reach the company form. The flow continues in
                // ChangePassword_PasswordChanged.
                if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ChangePassword)
                {
                    // Show password change page
                    SyveZa.BatchFlow4.Interface.Controls.ChangePassword cp = new SyveZa.BatchFlow4.Interface.Controls.ChangePassword();
                    cp.Visible = false;

                    this.Controls.Add(cp);
                    cp.Dock = DockStyle.Fill;
                    cp.BringToFront();

                    cp.PasswordChanged += new EventHandler(ChangePassword_PasswordChanged);
                    cp.Visible = true;
                    cp.Initialize();
                    cp.Focus();
                    return;
                }

                // The company form is owned by this form, and its logout event is wired before its
                // messages are set up.
                _frm = new CompanySelectionForm();
                _frm.Show(this);
                _frm.LogoutEvent += new EventHandler(Frm_LogoutEvent);
                _frm.initializeMessages();

                // The login form stays visible until the company form has finished loading, and
                // only then hides itself.
                await _frm.InitializeAsync();

                layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lblErrorText.Visible = false;
                Visible = false;

                // The boxes are emptied so the typed credentials are not left in the hidden form.
                txtEmail.Text = null;
                txtPassword.Text = null;
                txtPassword.Properties.UseSystemPasswordChar = false;
            }
            else if (loginResult == "verification_required")
            {
                showBackgroundBlur();
                // A new code request resets the expiry value and the control's timer to 600. The
                // error branch below keeps whatever value is current.
                verificationExpireTime = 600;

                twoFactorControl = new Controls.TwoFactorInputControl(null, verificationExpireTime);
                twoFactorControl.phoneNumber = this.twoFactorPhoneNumber;
                twoFactorControl.resetTimer(600);

                twoFactorControl.Location = new System.Drawing.Point(this.Width / 2 - twoFactorControl.Width / 2, this.Height / 2 - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;

                // initialize runs before the control is added to the form's Controls.
                twoFactorControl.initialize();
                this.Controls.Add(twoFactorControl);

                twoFactorControl.Anchor = AnchorStyles.None;

                // The verification attempt, cancel and resend events all return to this form's
                // handlers.
                twoFactorControl.VerificationAttempt += new EventHandler<Controls.VerificationAttemptArgs>(TwofactorControl_VerificationAttempt);
                twoFactorControl.CancelButtonClicked += new EventHandler(TwoFactorControl_CancelButtonClicked);
                twoFactorControl.ResendVerificationCode += new EventHandler(TwoFactorControl_ResendVerificationCode);

                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
            else if (loginResult == "verification_error")
            {
                // A wrong code rebuilds the same overlay with the mismatch message and without
                // resetting the timer.
                showBackgroundBlur();

                twoFactorControl = new Controls.TwoFactorInputControl(Syveza.SharedSession.Session.Translate.GetText("VERIFICATION_ERROR_MISMATCH"), verificationExpireTime);
                twoFactorControl.phoneNumber = this.twoFactorPhoneNumber;

                twoFactorControl.Location = new System.Drawing.Point(this.Width / 2 - twoFactorControl.Width / 2, this.Height / 2 - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;

                twoFactorControl.initialize();
                this.Controls.Add(twoFactorControl);

                twoFactorControl.Anchor = AnchorStyles.None;

                twoFactorControl.VerificationAttempt += new EventHandler<Controls.VerificationAttemptArgs>(TwofactorControl_VerificationAttempt);
                twoFactorControl.CancelButtonClicked += new EventHandler(TwoFactorControl_CancelButtonClicked);
                twoFactorControl.ResendVerificationCode += new EventHandler(TwoFactorControl_ResendVerificationCode);

                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
            else if (loginResult == "verification_missing")
            {
                // "verification_missing" shows the invalid-phone message and clears only the
                // password box.
                lblErrorText.Text = Syveza.SharedSession.Session.Translate.GetText("PHONE_INVALID");
                SetMessageLabelError();
                // The layout item is shown together with the label; without it the message stays
                // hidden.
                layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lblErrorText.Visible = true;
                txtPassword.Text = null;
            }
            else
            {
                // Any code not matched above counts as a failed login and shows INVALID_LOGIN.
                lblErrorText.Text = Syveza.SharedSession.Session.Translate.GetText("INVALID_LOGIN");
                SetMessageLabelError();
                layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lblErrorText.Visible = true;
                txtPassword.Text = null;
            }
        }

        /// <summary>
        /// Sends the operating system name and client version to the API, then returns true
        /// whatever the call did.
        /// </summary>
        private async Task<bool> CreateLoginLog()
        {
            Syveza.BFOnline.Library.DTO.LoginLogRequest request = new Syveza.BFOnline.Library.DTO.LoginLogRequest()
            {
                OperatingSystem = getOSVersionName(),
                ClientVersion = System.Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString()
            };
            Syveza.SharedSession.Session.ApiClient.CreateLoginLog(request);
            return true;
        }

        /// <summary>
        /// The language is taken from the machine before setCaptions runs, because setCaptions
        /// applies _LanguageKey.
        /// </summary>
        private void LoginForm_Load(object sender, EventArgs e)
        {
            lblErrorText.Visible = false;

            // Set language key from local machine
            this._LanguageKey = getLanguageCode();
            setCaptions();
        }

        /// <summary>
        /// Opens an overlay for changing the API address, prefilled with the current one. Its
        /// Cancel reuses the forgot-password cancel handler, which removes the blur and focuses the
        /// email box.
        /// </summary>
        private void ShowChangeApiUrl()
        {
            showBackgroundBlur();

            SyveZa.BatchFlow4.Interface.Controls.ChangeApiUrlControl changeApiUrlControl = new Controls.ChangeApiUrlControl(Syveza.SharedSession.Session.Databases.ApiUrl, "UK");
            changeApiUrlControl.Location = new System.Drawing.Point(this.Width / 2 - changeApiUrlControl.Width / 2, this.Height / 2 - changeApiUrlControl.Height / 2);
            changeApiUrlControl.Visible = true;

            this.Controls.Add(changeApiUrlControl);

            changeApiUrlControl.Anchor = AnchorStyles.None;

            changeApiUrlControl.Cancel += new EventHandler(ForgotPasswordControl_Cancel);
            changeApiUrlControl.ApiChanged += new Controls.ApiUrlChangedHandler(ChangeApiUrlControl_ApiChanged);

            changeApiUrlControl.BringToFront();
        }

        /// <summary>
        /// The new address is written to both the API client and the Databases settings, so later
        /// calls and the stored value agree.
        /// </summary>
        private void ChangeApiUrlControl_ApiChanged(object sender, string apiUrl)
        {
            Syveza.SharedSession.Session.ApiClient.ApiUrl = apiUrl;
            Syveza.SharedSession.Session.Databases.ApiUrl = apiUrl;

            removeBackgroundBlur();

            this.txtEmail.Focus();
        }

        /// <summary>
        /// Opens the forgot-password overlay, created with the fixed key "UK"; the reset request
        /// itself uses _LanguageKey.
        /// </summary>
        private void lblForgotPassword_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            showBackgroundBlur();

            SyveZa.BatchFlow4.Interface.Controls.ForgotPasswordControl forgotPasswordControl = new Controls.ForgotPasswordControl("UK");
            forgotPasswordControl.Location = new System.Drawing.Point(this.Width / 2 - forgotPasswordControl.Width / 2, this.Height / 2 - forgotPasswordControl.Height / 2);
            forgotPasswordControl.Visible = true;

            this.Controls.Add(forgotPasswordControl);

            forgotPasswordControl.Anchor = AnchorStyles.None;

            forgotPasswordControl.Cancel += new EventHandler(ForgotPasswordControl_Cancel);
            forgotPasswordControl.SendMail += new Controls.ForgotPasswordHander(ForgotPasswordControl_SendMail);

            forgotPasswordControl.BringToFront();
        }

        /// <summary>
        /// Error colours for the message label: border, background and text.
        /// </summary>
        private void SetMessageLabelError()
        {
            lblErrorText.Appearance.BorderColor = System.Drawing.Color.FromArgb(255, 183, 163);
            lblErrorText.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 205, 199);
            lblErrorText.Appearance.ForeColor = System.Drawing.Color.FromArgb(137, 27, 33);
        }

        /// <summary>
        /// Success colours for the message label: border, background and text.
        /// </summary>
        private void SetMessageLabelOk()
        {
            lblErrorText.Appearance.BorderColor = System.Drawing.Color.FromArgb(21, 87, 36);
            lblErrorText.Appearance.BackColor = System.Drawing.Color.FromArgb(212, 237, 218);
            lblErrorText.Appearance.ForeColor = System.Drawing.Color.FromArgb(21, 87, 36);
        }

        /// <summary>
        /// Users who log in through AD get an error message and no reset request. Otherwise
        /// ResetPassword runs, and on failure the errMsg it fills in is shown as-is. Every branch
        /// removes the blur at the end.
        /// </summary>
        private void ForgotPasswordControl_SendMail(object sender, string email)
        {
            string errMsg = "";
            if (Syveza.SharedSession.Session.ApiClient.UsesAdLogin(email))
            {
                lblErrorText.Text = Syveza.SharedSession.Session.Translate.GetText("FORGOT_PWD_USES_AD_ERROR");
                SetMessageLabelError();
                layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lblErrorText.Visible = true;
            }
            else
            {
                bool res = Syveza.SharedSession.Session.ApiClient.ResetPassword(email, this._LanguageKey, ref errMsg);
                if (res == true)
                {
                    lblErrorText.Text = Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_FORGOT_PWD_SUCCESS");
                    SetMessageLabelOk();
                    layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                    lblErrorText.Visible = true;
                }
                else
                {
                    lblErrorText.Text = errMsg;
                    SetMessageLabelError();
                    layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                    lblErrorText.Visible = true;
                }
            }
            removeBackgroundBlur();
        }

        private void ForgotPasswordControl_Cancel(object sender, EventArgs e)
        {
            removeBackgroundBlur();
            this.txtEmail.Focus();
        }

        /// <summary>
        /// Removes every PictureBox that is a direct child of the form, not only the most recent
        /// blur, and re-enables the login layout.
        /// </summary>
        private void removeBackgroundBlur()
        {
            layoutControl1.Enabled = true;
            foreach (var c in this.Controls.OfType<PictureBox>())
            {
                this.Controls.Remove(c);
                c.Dispose();
                var i = c.Image;
                if (i != null)
                    i.Dispose();
            }
        }

        /// <summary>
        /// Takes a snapshot of the form, blurs it and shows it in a new PictureBox that fills the
        /// form and sits in front. Disabling the layout keeps the fields underneath from taking
        /// input. Each call adds another PictureBox, and removeBackgroundBlur clears them all.
        /// </summary>
        private void showBackgroundBlur()
        {
            var p = new PictureBox();
            this.Controls.Add(p);
            p.Dock = System.Windows.Forms.DockStyle.Fill;

            var bitmap = SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter.Screenshot.TakeSnapshot(this);
            SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter.BitmapFilter.GaussianBlur(bitmap, 1);

            layoutControl1.Enabled = false;

            p.Image = bitmap;
            p.SizeMode = PictureBoxSizeMode.AutoSize;
            p.BringToFront();
        }

        /// <summary>
        /// The checkbox always mirrors the stored Active flag. When it is set, the saved
        /// credentials are decrypted into the boxes and a login runs with no code, so a failure
        /// shows the normal error label.
        /// </summary>
        private void autoLoginTry()
        {
            Syveza.BFOnline.Library.DTO.RememberMeInfo ri = Syveza.SharedSession.Session.Configuration.GetRememberMeInfo();
            rmbMeChk.Checked = ri.Active;
            if (ri.Active == true)
            {
                txtEmail.Text = Syveza.BFOnline.Library.AesOperation.DecryptString("<REMEMBER_ME_KEY>", ri.UserName);
                txtPassword.Text = Syveza.BFOnline.Library.AesOperation.DecryptString("<REMEMBER_ME_KEY>", ri.Password);
                doLogin("");
            }
        }

        /// <summary>
        /// Runs on Shown rather than Load, so the form is already on screen when an automatic login
        /// starts.
        /// </summary>
        private void LoginForm_Shown(object sender, EventArgs e)
        {
            this.autoLoginTry();
        }

        /// <summary>
        /// Ctrl+Alt+A opens the API address overlay.
        /// </summary>
        private void LoginForm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control == true && e.Alt == true && e.KeyCode == Keys.A)
                ShowChangeApiUrl();
        }

        /// <summary>
        /// Toggles between masked and plain password text, swapping the button icon to match.
        /// </summary>
        private void txtPassword_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            if (txtPassword.Text == null)
                return;
                
            if (peakPassword)
            {
#pragma warning disable CS8602 // Dereference of a possibly null reference.
                e.Button.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.security_visibilityoff;
#pragma warning restore CS8602
                peakPassword = false;
                txtPassword.Properties.UseSystemPasswordChar = false;
            }
            else
            {
#pragma warning disable CS8602 // Dereference of a possibly null reference.
                e.Button.ImageOptions.SvgImage = Properties.Resources.security_visibility;
#pragma warning restore CS8602
                peakPassword = true;
                txtPassword.Properties.UseSystemPasswordChar = true;
            }
        }

        /// <summary>
        /// Reads the Caption of the first Win32_OperatingSystem object through WMI. When there is
        /// none, or the query throws, it uses Environment.OSVersion.VersionString.
        /// </summary>
        private string getOSVersionName()
        {
            try
            {
                object os = new ManagementObjectSearcher("SELECT Caption FROM Win32_OperatingSystem")
                    .Get().Cast<ManagementObject>()
                    .Select(x => x.GetPropertyValue("Caption")).FirstOrDefault();
                return os != null ? os.ToString() : System.Environment.OSVersion.VersionString;
            }
            catch (Exception)
            {
                return System.Environment.OSVersion.VersionString;
            }
        }
    }
}
