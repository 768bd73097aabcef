using DevExpress.XtraEditors;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// The password change a user must make at the first login. It covers the login window and
    /// removes itself once the server has taken the new password.
    /// </summary>
    public class ChangePassword : XtraUserControl
    {
        public event EventHandler PasswordChanged;

        private readonly PasswordPanel panel = new PasswordPanel();

        public ChangePassword()
        {
            BackColor = Color.FromArgb(0, 97, 124);
            panel.Anchor = AnchorStyles.None;
            panel.Saved += (s, e) =>
            {
                Parent?.Controls.Remove(this);
                PasswordChanged?.Invoke(this, e);
            };
            Controls.Add(panel);
        }

        public void Initialize()
        {
            panel.Initialize();
            panel.Location = new Point(Width / 2 - panel.Width / 2, Height / 2 - panel.Height / 2);
        }

        private class PasswordPanel : PopupControl
        {
            public event EventHandler Saved;

            private readonly TextEdit txtCurrentPassword = new TextEdit();
            private readonly TextEdit txtNewPassword = new TextEdit();
            private readonly TextEdit txtConfirmPassword = new TextEdit();

            public PasswordPanel()
            {
                foreach (TextEdit txt in new[] { txtCurrentPassword, txtNewPassword, txtConfirmPassword })
                {
                    txt.Properties.UseSystemPasswordChar = true;
                    AddRow(txt);
                }
                AddErrorLine(100);
                AddOkButton(Session.Translate.GetText("PASSWORD_SAVE"), (s, e) => save());
            }

            public void Initialize()
            {
                lblHeader.Text = Session.Translate.GetText("PWD_MUSTCHANGE");
                txtCurrentPassword.Properties.NullValuePrompt = Session.Translate.GetText("CURRENTPASSWORD");
                txtNewPassword.Properties.NullValuePrompt = Session.Translate.GetText("NEWPASSWORD");
                txtConfirmPassword.Properties.NullValuePrompt = Session.Translate.GetText("REPEATPASSWORD");
                txtCurrentPassword.Focus();
            }

            /// <summary>
            /// Same order of checks as the profile page: the two entries must match, then the
            /// server must accept the complexity, and only then is the password changed.
            /// </summary>
            private void save()
            {
                if (string.IsNullOrEmpty(txtNewPassword.Text))
                {
                    ShowError(Session.Translate.GetText("BATCHWEB_LBL_NEW_PASSWORD_NOT_EMPTY"));
                    return;
                }
                if (txtNewPassword.Text != txtConfirmPassword.Text)
                {
                    ShowError(Session.Translate.GetText("PWD_IDENTICAL"));
                    return;
                }

                var validation = Session.ApiClient.ValidatePasswordComplexity(txtNewPassword.Text);
                if (validation == null || !validation.IsValid)
                {
                    ShowError(Session.Translate.GetPasswordValidationText(validation?.ValidationMessages as List<string>));
                    return;
                }

                if (!Session.ApiClient.ChangePassword(txtCurrentPassword.Text, txtNewPassword.Text))
                {
                    ShowError(Session.Translate.GetText("BATCHWEB_LBL_CHANGEPWD_NOT_CHANGED"));
                    return;
                }

                Saved?.Invoke(this, EventArgs.Empty);
            }
        }
    }
}
