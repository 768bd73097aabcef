/*
 * Hosts ctrlNovemberFirstAdministration; OK calls its Save and closes, and Cancel closes without
 * saving.
 */
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;
using SyveZa.BatchFlow4.Controls.NovemberFirst.Controls;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Forms
{
    /// <summary>
    /// Shows the NovemberFirst accounts and payment flow; OK saves them.
    /// </summary>
    public class frmNovemberFirstAdministration : HostForm
    {
        private readonly ctrlNovemberFirstAdministration _administration = new ctrlNovemberFirstAdministration();

        public frmNovemberFirstAdministration()
        {
            Host(_administration, "NOVEMBERFIRST_ADMINISTRATION");
            AddButton("CANCEL", DialogResult.Cancel);
            // The button's result stays OK, so the form closes once Save returns, whatever Save
            // did.
            AddButton("OK", DialogResult.OK, (sender, e) => _administration.Save());
        }
    }
}
