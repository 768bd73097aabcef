using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;
using SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Controls;

namespace SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Forms
{
    /// <summary>
    /// Shows the credit card vendor setting of travel capture; OK saves it.
    /// </summary>
    public class frmCaptureSetup : HostForm
    {
        private readonly ctrlCreditcardSetup _creditcardSetup = new ctrlCreditcardSetup();

        public frmCaptureSetup()
        {
            Host(_creditcardSetup, "TRAVEL_CAPTURE_SETUP");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK, (sender, e) => _creditcardSetup.Save());
            _creditcardSetup.Initialize();
        }
    }
}
