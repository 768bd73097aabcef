/*
 * Wraps ctrlAdminLog in a dialog with a single Close button; InitializeData here always filters by
 * action type and never by context.
 */
using System.Windows.Forms;
using Syveza;
using SyveZa.BatchFlow4.Controls.AdminLog.Controls;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.AdminLog.Forms
{
    /// <summary>
    /// Shows the admin log of one action type.
    /// </summary>
    public class frmAdminLog : HostForm
    {
        private readonly ctrlAdminLog _adminLog = new ctrlAdminLog { Width = 800, Height = 400 };

        public frmAdminLog()
        {
            Host(_adminLog, "ADMIN_LOG");
            AddButton("CLOSE", DialogResult.Cancel);
        }

        public void InitializeData(AdminLogActionType actionType)
        {
            // false filters on @ActionType and leaves @Context null.
            _adminLog.InitializeData(actionType, false);
        }
    }
}
