/*
 * Handles the login form's sign-in call, the two-factor prompts and the check of a new phone
 * number. UserLogin asks the shared session's ApiClient to validate the credentials and reduces
 * the reply to one string: empty on success, a verification error code, the server's error
 * description, or "bad_request". When a new phone number is submitted, the number is stored and a
 * code is sent to it. A TwoFactorInputControl then appears centered over a blurred background, and
 * a correct code leads to either a ChangePassword control or a CompanySelectionForm, which hides
 * this form. The handlers share state through the fields _validatedPhoneNumber, twoFactorControl,
 * verificationExpireTime and _frm, and a logout from the company form resets the inputs and shows
 * this form again.
 */
using System;
using System.Drawing;
using System.Management;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface
{
    public partial class LoginForm : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Closing the phone-edit control only lifts the blur; no number is stored and no code is
        /// sent.
        /// </summary>
        private void EditControl_CancelButtonClicked(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        // Keep the new phone number and send a verification code to it
        private void EditControl_UpdateValidatedPhone(object sender, Controls.UpdateValidatedPhoneArgs e)
        {
            removeBackgroundBlur();

            // The number is stored before the send result is known, so the resend and verify
            // handlers can read it later even if this send failed.
            this._validatedPhoneNumber = e.PhoneNumber;
            bool result = Syveza.SharedSession.Session.ApiClient.SendVerificationToNumber(e.PhoneNumber);
            if (result)
            {
                // Only the last two characters are passed to the prompt; for "0612345678" it shows
                // "78".
                var phoneNumberWithOnlyLastTwoDigits = e.PhoneNumber.Substring(e.PhoneNumber.Length - 2);

                showBackgroundBlur();
                // The field and the control both start from 600; the control's constructor and
                // resetTimer each receive it.
                verificationExpireTime = 600;

                twoFactorControl = new Controls.TwoFactorInputControl(null, verificationExpireTime);
                twoFactorControl.phoneNumber = phoneNumberWithOnlyLastTwoDigits;
                twoFactorControl.resetTimer(600);

                // Centers the prompt on the form; with a form 1044 wide and a control 400 wide, X
                // = 522 − 200 = 322.
                twoFactorControl.Location = new System.Drawing.Point(this.Width / 2 - twoFactorControl.Width / 2, this.Height / 2 - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;

                twoFactorControl.initialize();
                this.Controls.Add(twoFactorControl);

                twoFactorControl.Anchor = AnchorStyles.None;

                // These handlers confirm the phone number, not the login: verify goes to
                // TwofactorControl_VerifyNewNumber and resend goes to the number-based resend.
                twoFactorControl.VerificationAttempt += new EventHandler<Controls.VerificationAttemptArgs>(TwofactorControl_VerifyNewNumber);
                twoFactorControl.CancelButtonClicked += new EventHandler(TwoFactorControl_CancelButtonClicked);
                twoFactorControl.ResendVerificationCode += new EventHandler(TwoFactorControl_ResendVerificationCodeToNumber);

                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
        }

        /// <summary>
        /// Resends to the stored number; once a verify succeeds the field is emptied, so later
        /// resends send nothing.
        /// </summary>
        private void TwoFactorControl_ResendVerificationCodeToNumber(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(this._validatedPhoneNumber))
                Syveza.SharedSession.Session.ApiClient.SendVerificationToNumber(this._validatedPhoneNumber);
        }

        private async void TwofactorControl_VerifyNewNumber(object sender, Controls.VerificationAttemptArgs e)
        {
            removeBackgroundBlur();

            // The remaining time is read back before the control is replaced, so a retry after a
            // wrong code continues the countdown rather than restarting it.
            verificationExpireTime = twoFactorControl.verificationExpireTimer;

            bool result = Syveza.SharedSession.Session.ApiClient.UpdateValidatedPhoneNumber(this._validatedPhoneNumber, e.verificationCode);
            if (result) /* New phone saved and verified */
            {
                Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone = this._validatedPhoneNumber;
                _validatedPhoneNumber = "";

                // The server can flag that the user must change the password, and that takes
                // precedence over opening the company selection.
                if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ChangePassword)
                {
                    // Show password change page
                    SyveZa.BatchFlow4.Interface.Controls.ChangePassword cp = new SyveZa.BatchFlow4.Interface.Controls.ChangePassword();
                    // The control stays hidden while it is added, docked, brought to front and
                    // wired, and is shown only before Initialize runs.
                    cp.Visible = false;

                    this.Controls.Add(cp);
                    cp.Dock = DockStyle.Fill;
                    cp.BringToFront();

                    cp.PasswordChanged += new EventHandler(ChangePassword_PasswordChanged);
                    cp.Visible = true;
                    cp.Initialize();
                    cp.Focus();
                }
                else
                {
                    _frm = new CompanySelectionForm();

                    _frm.Show(this);
#pragma warning disable CS8622 // Nullability of reference types in type of parameter doesn't match the target delegate (possibly because of nullability attributes).
                    // The logout handler is attached before the await, so a logout raised during
                    // InitializeAsync still reaches Frm_LogoutEvent.
                    _frm.LogoutEvent += new EventHandler(Frm_LogoutEvent);
                    
                    await _frm.InitializeAsync();
#pragma warning restore CS8622

                    // This form is hidden only after the company form has finished initializing.
                    layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                    lblErrorText.Visible = false;
                    Visible = false;

                    txtEmail.Text = null;
                    txtPassword.Text = null;
                    // Password masking is turned off here; resetLoginForm turns it back on when
                    // the user logs out.
                    txtPassword.Properties.UseSystemPasswordChar = false;
                }
            }
            else
            {
                // On a rejected code, a new prompt is built with the translated mismatch message
                // and the saved remaining time, wired to the same three handlers.
                var phoneNr = this._validatedPhoneNumber.Substring(_validatedPhoneNumber.Length - 2);

                showBackgroundBlur();
                twoFactorControl = new Controls.TwoFactorInputControl(Syveza.SharedSession.Session.Translate.GetText("VERIFICATION_ERROR_MISMATCH"), this.verificationExpireTime);
                twoFactorControl.phoneNumber = phoneNr;

                twoFactorControl.Location = new System.Drawing.Point(this.Width / 2 - twoFactorControl.Width / 2, this.Height / 2 - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;

                twoFactorControl.initialize();
                twoFactorControl.Anchor = AnchorStyles.None;

                this.Controls.Add(twoFactorControl);

                twoFactorControl.VerificationAttempt += new EventHandler<Controls.VerificationAttemptArgs>(TwofactorControl_VerifyNewNumber);
                twoFactorControl.CancelButtonClicked += new EventHandler(TwoFactorControl_CancelButtonClicked);
                twoFactorControl.ResendVerificationCode += new EventHandler(TwoFactorControl_ResendVerificationCodeToNumber);

                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
        }

        /// <summary>
        /// Resend for the login two-factor path, addressed by the typed email; nothing is sent
        /// while the field is empty.
        /// </summary>
        private void TwoFactorControl_ResendVerificationCode(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(this.txtEmail.Text))
                Syveza.SharedSession.Session.ApiClient.ResendAuthenticationCode(this.txtEmail.Text);
        }

        private void TwoFactorControl_CancelButtonClicked(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        /// <summary>
        /// Login path: the remaining time is saved, then doLogin is retried with the entered code.
        /// </summary>
        private void TwofactorControl_VerificationAttempt(object sender, Controls.VerificationAttemptArgs e)
        {
            verificationExpireTime = twoFactorControl.verificationExpireTimer;
            removeBackgroundBlur();

            doLogin(e.verificationCode);
        }

        private void ChangePassword_PasswordChanged(object sender, EventArgs e)
        {
            // After a password change the form is cleared, the email is refilled from the current
            // user's login, and the error label is reused to show the success message.
            resetLoginForm();

            if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo != null)
                txtEmail.Text = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Login;

            lblErrorText.Text = Syveza.SharedSession.Session.Translate.GetText("PASSWORD_SAVED");
            SetMessageLabelOk();

            layoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            lblErrorText.Visible = true;

            txtPassword.Focus();
        }

        private void loginButton_Click(object sender, EventArgs e)
        {
            // An empty code marks a first attempt made without two-factor verification.
            doLogin("");
        }

        /// <summary>
        /// Decrypts the stored user name with AesOperation, then overwrites the store with an empty
        /// RememberMeInfo and returns the decrypted name.
        /// </summary>
        private string clearRememberMe()
        {
            Syveza.BFOnline.Library.DTO.RememberMeInfo ri = Syveza.SharedSession.Session.Configuration.GetRememberMeInfo();
            String un = Syveza.BFOnline.Library.AesOperation.DecryptString("<REMEMBER_ME_KEY>", ri.UserName);
            ri = new Syveza.BFOnline.Library.DTO.RememberMeInfo();
            Syveza.SharedSession.Session.Configuration.SaveRememberMeInfo(ref ri);
            return un;
        }

        private void resetLoginForm()
        {
            txtEmail.Text = null;
            txtPassword.Text = null;
            rmbMeChk.Checked = false;
            txtPassword.Properties.UseSystemPasswordChar = true;

            txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Transparent;
            lblErrorText.Text = " "; /* clear label */
        }

        private void Frm_LogoutEvent(object sender, EventArgs e)
        {
            resetLoginForm();

            // The email field is refilled with the remembered user name while that entry is wiped
            // from storage in the same call.
            txtEmail.Text = clearRememberMe();
            this.Visible = true;
            // This form is shown again before the company form is closed.
            _frm.Close();
            txtEmail.Focus();
        }

        /// <summary>
        /// An empty return means success; any other value is a verification code or an error
        /// message for the caller to handle.
        /// </summary>
        private String UserLogin(string userName, string password, string verificationCode = "")
        {
            // The configuration cache is cleared before every attempt.
            Syveza.SharedSession.Session.Configuration.ClearCache();
            if (Syveza.SharedSession.Session.ApiClient.ValidateUserLogin(
                "<SYSTEM_USER>",
                "<SYSTEM_USER_PASSWORD>",
                userName, password, "BatchFlow", true, verificationCode))
            {
                return "";
            }
            else
            {
                if (Syveza.SharedSession.Session.ApiClient.Response.error != null)
                {
                    // A phone number in the error reply is kept in twoFactorPhoneNumber only when
                    // it is non-empty, so an earlier value survives a reply without one.
                    if (!string.IsNullOrEmpty(Syveza.SharedSession.Session.ApiClient.Response.error.phone_number))
                        this.twoFactorPhoneNumber = Syveza.SharedSession.Session.ApiClient.Response.error.phone_number;

                    // The three verification codes are returned as they are, so the caller can
                    // tell them apart from ordinary failures; any other code falls through to
                    // error_description.
                    switch (Syveza.SharedSession.Session.ApiClient.Response.error.error)
                    {
                        case "verification_required":
                        case "verification_error":
                        case "verification_missing":
                            return Syveza.SharedSession.Session.ApiClient.Response.error.error;
                    }
                }

                // "bad_request" is returned only when validation fails and the response carries no
                // error object.
                if (Syveza.SharedSession.Session.ApiClient.Response.error != null)
                    return Syveza.SharedSession.Session.ApiClient.Response.error.error_description;
                else
                    return "bad_request";
            }
        }
    }
}
