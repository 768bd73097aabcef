using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.ClosedPeriode
{
    /// <summary>
    /// Shows the start of the open booking period; OK stores the picked date.
    /// </summary>
    public class frmClosedPeriode : HostForm
    {
        private readonly ctrlClosedPeriode _closedPeriode = new ctrlClosedPeriode();

        public frmClosedPeriode()
        {
            Host(_closedPeriode, "CLOSEDPERIODE_MENU");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK, (sender, e) => _closedPeriode.SaveValue());
            _closedPeriode.Initialize();
        }
    }
}
