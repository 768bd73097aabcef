/*
 * Init binds the expense list to the grid and reports whether there is anything to show. OK then
 * attaches each selected expense to the document in the current invoice row, one call per expense.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.Travel
{
    /// <summary>
    /// Lists the expenses waiting in cloud storage; OK attaches the chosen ones to the current
    /// document.
    /// </summary>
    public class frmCloudStorage : HostForm
    {
        private readonly DataGridView _expenses = new DataGridView
        {
            Width = 700,
            Height = 300,
            ReadOnly = true,
            AllowUserToAddRows = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        };

        public frmCloudStorage()
        {
            Host(_expenses, "FILES");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("ADD", DialogResult.OK, (sender, e) => Attach());
        }

        /// <summary>Loads the expenses; false when there are none.</summary>
        public bool Init()
        {
            // A null list is treated as empty, so Init returns false.
            List<ExpenseInfo> expenses = Syveza.SharedSession.Session.ApiClient.GetExpenses() ?? new List<ExpenseInfo>();
            // Binding the ExpenseInfo objects lets Attach get each row's expense back through
            // DataBoundItem.
            _expenses.DataSource = expenses;
            return expenses.Count > 0;
        }

        private void Attach()
        {
            var session = Syveza.SharedSession.Session;
            // With no current row nothing is attached, yet the form still closes with OK.
            if (session.Invoices.CurrentRow == null)
                return;
            Guid itemId = (Guid)session.Invoices.CurrentRow["Id"];
            // With full-row selection, SelectedRows holds every highlighted row; if none is
            // selected, nothing is attached.
            foreach (DataGridViewRow row in _expenses.SelectedRows.Cast<DataGridViewRow>())
                session.ApiClient.AttachExpenseToInvoice(((ExpenseInfo)row.DataBoundItem).Id, itemId);
        }
    }
}
