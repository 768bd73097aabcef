using DevExpress.XtraEditors;
using static Syveza.SharedSession;
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class VerificationAttemptArgs : EventArgs
    {
        public string verificationCode { get; set; }
    }

    /// <summary>
    /// Asks for the code sent by SMS to the number ending in phoneNumber, and counts down the
    /// seconds the code stays valid. The remaining time is kept in verificationExpireTimer, so a
    /// retry after a wrong code can go on from it.
    /// </summary>
    public class TwoFactorInputControl : PopupControl
    {
        public event EventHandler<VerificationAttemptArgs> VerificationAttempt;
        public event EventHandler CancelButtonClicked;
        public event EventHandler ResendVerificationCode;

        public string phoneNumber { get; set; }
        public int verificationExpireTimer { get; private set; }

        private readonly TextEdit txtCode = new TextEdit();
        private readonly Label lblMessage;
        private readonly Label lblExpires;
        private readonly SimpleButton btnVerify;
        private readonly Timer timer = new Timer() { Interval = 1000 };

        public TwoFactorInputControl(string errorMessage, int expireSeconds)
        {
            verificationExpireTimer = expireSeconds;
            lblHeader.Text = Session.Translate.GetText("VERIFICATION_CODE");
            lblMessage = AddLabel("", 40);
            AddRow(txtCode, 28);
            lblExpires = AddLabel("");
            LinkLabel lnkResend = AddRow(new LinkLabel() { Text = Session.Translate.GetText("RESEND_VERIFICATION_CODE") }, 20);
            AddErrorLine();
            ShowError(errorMessage);
            btnVerify = AddOkButton(Session.Translate.GetText("OK"), (s, e) => verify());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) =>
            {
                timer.Stop();
                Detach();
                CancelButtonClicked?.Invoke(this, e);
            });

            txtCode.KeyDown += (s, e) => { if (e.KeyCode == Keys.Return) verify(); };
            lnkResend.LinkClicked += (s, e) =>
            {
                // A new code is sent, so the countdown starts again at 10 * 60 like every other send.
                ResendVerificationCode?.Invoke(this, EventArgs.Empty);
                resetTimer(10 * 60);
            };
            timer.Tick += (s, e) => countDown();
        }

        public void initialize()
        {
            lblMessage.Text = Session.Translate.GetText("VERIFICATION_CODE_SENT").Replace("{0}", phoneNumber);
            showRemainingTime();
            timer.Start();
        }

        public void resetTimer(int seconds)
        {
            verificationExpireTimer = seconds;
            btnVerify.Enabled = true;
            showRemainingTime();
        }

        public void SetFocus()
        {
            txtCode.Focus();
        }

        private void countDown()
        {
            if (verificationExpireTimer > 0)
                verificationExpireTimer -= 1;
            // An expired code cannot be verified; only a resend opens the button again.
            if (verificationExpireTimer == 0)
                btnVerify.Enabled = false;
            showRemainingTime();
        }

        private void showRemainingTime()
        {
            lblExpires.Text = verificationExpireTimer > 0
                ? Session.Translate.GetText("VERIFICATION_CODE_EXPIRES").Replace("{0}", TimeSpan.FromSeconds(verificationExpireTimer).ToString(@"m\:ss"))
                : Session.Translate.GetText("VERIFICATION_CODE_EXPIRED");
        }

        private void verify()
        {
            if (!btnVerify.Enabled)
                return;
            timer.Stop();
            Detach();
            VerificationAttempt?.Invoke(this, new VerificationAttemptArgs() { verificationCode = txtCode.Text.Trim() });
        }
    }
}
