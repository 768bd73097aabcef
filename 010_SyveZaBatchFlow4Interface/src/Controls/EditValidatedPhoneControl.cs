/*
 * Asks for the phone number that two-factor codes are sent to. Set ExamplePhoneNumber before
 * calling initialize, which shows it and focuses the box. Save and Enter both trim the input and
 * refuse anything shorter than two characters. An accepted number detaches the popup and is passed
 * on through UpdateValidatedPhone; Cancel detaches it and raises CancelButtonClicked.
 */
using DevExpress.XtraEditors;
using System;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class UpdateValidatedPhoneArgs : EventArgs
    {
        public string PhoneNumber { get; set; }
    }

    /// <summary>
    /// Asks for the phone number that two-factor codes are sent to, filled in with
    /// ExamplePhoneNumber.
    /// </summary>
    public class EditValidatedPhoneControl : PopupControl
    {
        public event EventHandler<UpdateValidatedPhoneArgs> UpdateValidatedPhone;
        public event EventHandler CancelButtonClicked;

        public string ExamplePhoneNumber { get; set; }

        private readonly TextEdit txtPhoneNumber = new TextEdit();

        public EditValidatedPhoneControl()
        {
            lblHeader.Text = Session.Translate.GetText("BATCHWEB_LBL_PHONE_NUMBER");
            AddRow(txtPhoneNumber);
            AddErrorLine();
            AddOkButton(Session.Translate.GetText("SAVE"), (s, e) => save());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) =>
            {
                Detach();
                CancelButtonClicked?.Invoke(this, e);
            });
            // Enter runs the same check as Save, so a short number shows the error here too.
            txtPhoneNumber.KeyDown += (s, e) => { if (e.KeyCode == Keys.Return) save(); };
        }

        public void initialize()
        {
            txtPhoneNumber.Text = ExamplePhoneNumber;
            txtPhoneNumber.Focus();
        }

        private void save()
        {
            // A null text counts as empty; trimming comes first, so "  5 " becomes "5" and is
            // refused.
            string phoneNumber = (txtPhoneNumber.Text ?? "").Trim();
            // The code prompt shows the last two digits, so a shorter number is refused here.
            if (phoneNumber.Length < 2)
            {
                ShowError(Session.Translate.GetText("PHONE_INVALID"));
                txtPhoneNumber.Focus();
                return;
            }
            // The popup is removed before the event, so its handler sees it already closed.
            Detach();
            UpdateValidatedPhone?.Invoke(this, new UpdateValidatedPhoneArgs() { PhoneNumber = phoneNumber });
        }
    }
}
