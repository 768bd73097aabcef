using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;
using SyveZa.BatchFlow4.Controls.NovemberFirst.Controls;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Forms
{
    /// <summary>
    /// Lists the payments that wait for NovemberFirst; the list does its own work.
    /// </summary>
    public class frmPayments : HostForm
    {
        public frmPayments()
        {
            Host(new ctrlPayments(), "PAYMENT_NOVEMBERFIRST");
            AddButton("CLOSE", DialogResult.Cancel);
        }
    }
}
