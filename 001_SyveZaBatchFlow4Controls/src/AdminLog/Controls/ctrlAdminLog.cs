using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Syveza;
using Syveza.Entities;

namespace SyveZa.BatchFlow4.Controls.AdminLog.Controls
{
    /// <summary>
    /// Lists the admin log entries that Flow.AddAdminLogItem wrote, newest first as the
    /// procedure returns them.
    /// </summary>
    public class ctrlAdminLog : UserControl
    {
        private readonly DataGridView _log = new DataGridView
        {
            Dock = DockStyle.Fill,
            ReadOnly = true,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        };

        public ctrlAdminLog()
        {
            Controls.Add(_log);
        }

        /// <summary>
        /// Loads the entries of one action type. With byContext the entries are those whose
        /// context names the action type instead, the way a screen logs all its changes under
        /// one context (NovemberFirst logs its edits and removals under "Edit").
        /// </summary>
        public void InitializeData(AdminLogActionType actionType, bool byContext)
        {
            var parameters = new List<QueryParameter>
            {
                new QueryParameter("@ActionType", DbType.Int32, byContext ? (object)DBNull.Value : (int)actionType),
                new QueryParameter("@Context", DbType.String, byContext ? actionType.ToString() : (object)DBNull.Value)
            };
            DataSet ds = SharedSession.Session.Invoices.ExecuteSp("p_GetAdminLog", parameters);
            _log.DataSource = ds != null && ds.Tables.Count > 0 ? ds.Tables[0] : null;
        }
    }
}
