using DevExpress.XtraEditors;
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Asks for the e-mail address a password reset is sent to. It opens on the login window, where
    /// the session's texts may not be loaded, so its own texts follow lang: "DK" Danish, else
    /// English.
    /// </summary>
    public class ForgotPasswordControl : PopupControl
    {
        public event EventHandler Cancel;
        public event ForgotPasswordHander SendMail;

        private readonly TextEdit txtEmail = new TextEdit();

        public ForgotPasswordControl(string lang)
        {
            bool dk = lang == "DK";
            lblHeader.Text = dk ? "Glemt adgangskode" : "Forgot password";
            AddLabel(dk ? "Skriv din e-mail, så sender vi et link til en ny adgangskode." : "Enter your e-mail and we will send you a link to a new password.", 36);
            AddRow(txtEmail);
            AddErrorLine();
            AddOkButton("Send", (s, e) => send(dk));
            AddCancelButton(dk ? "Annuller" : "Cancel", (s, e) =>
            {
                Detach();
                Cancel?.Invoke(this, e);
            });
            txtEmail.KeyDown += (s, e) => { if (e.KeyCode == Keys.Return) send(dk); };
        }

        private void send(bool dk)
        {
            string email = (txtEmail.Text ?? "").Trim();
            if (email.Length == 0)
            {
                ShowError(dk ? "Skriv din e-mail" : "Enter your e-mail");
                txtEmail.Focus();
                return;
            }
            Detach();
            SendMail?.Invoke(this, email);
        }
    }
}
