using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Syveza.Entities;

namespace Syveza.BFOnline.Controls.DocumentList
{
    /// <summary>
    /// The documents of the current tree menu item in a grid. The list loads when the tree menu
    /// item changes; the active row is the session's current row and its document is shown.
    /// </summary>
    public partial class DocListControl : UserControl
    {
        public event DocListLoadedEventHandler DocumentListLoaded;
        public event PrintEventHandler DoPrint;

        private TreeMenuItem _MenuItem;
        private string _Last = string.Empty;
        /// <summary>
        /// Set while the grid is bound or a row is activated from code, so the grid's own row
        /// activation does not show a document as well.
        /// </summary>
        private bool _Loading;

        public DocListControl()
        {
            InitializeComponent();
        }

        private static Session Session => SharedSession.Session;

        public UltraGrid Grid => dg;

        /// <summary>The TOP of the list query.</summary>
        public int MaxListCount { get; set; }

        /// <summary>The user's WHERE of the list shown.</summary>
        public string LastWhere { get; set; } = string.Empty;

        /// <summary>Rows shown; hidden rows are not counted.</summary>
        public int RowCount => dg.Rows.Count(r => !r.Hidden);

        /// <summary>The selected rows. A hidden row stays selected, so callers skip hidden rows.</summary>
        public SelectedRowsCollection SelectedRows => dg.Selected.Rows;

        /// <summary>The Ids of the selected rows that are shown.</summary>
        public List<Guid> GetSelectedRows()
        {
            return SelectedRows.Where(r => !r.Hidden).Select(RowId).ToList();
        }

        public void Initialize()
        {
            Session.Invoices.OnTreeMenuChanged += Invoices_OnTreeMenuChanged;
            Session.Invoices.onChangeRow += Invoices_onChangeRow;
            Session.Invoices.onAccountingChanged += Invoices_onAccountingChanged;
            Session.Invoices.onClearAllCache += Invoices_onClearAllCache;
        }

        private void Invoices_onClearAllCache()
        {
            Session.Invoices.OnTreeMenuChanged -= Invoices_OnTreeMenuChanged;
            Session.Invoices.onChangeRow -= Invoices_onChangeRow;
            Session.Invoices.onAccountingChanged -= Invoices_onAccountingChanged;
            Session.Invoices.onClearAllCache -= Invoices_onClearAllCache;
            dg.DataSource = null;
            _MenuItem = null;
            _Last = string.Empty;
        }

        /// <summary>
        /// The host's handler of the same event runs first (it was added before Initialize) and
        /// sets MaxListCount to the user's limit for the item.
        /// </summary>
        private void Invoices_OnTreeMenuChanged(TreeMenuItem Item)
        {
            Search(string.Empty, true);
        }

        public void SetFocus()
        {
            dg.Focus();
        }

#region "Loading"

        /// <summary>
        /// Lists the current tree menu item's documents that match Where, newest first, with the
        /// approvers, owners and note count of each. Initial loads the item with its columns; a
        /// repeated initial search selects every row. Otherwise the rows reload only when the
        /// query changed.
        /// </summary>
        public void Search(string Where, bool Initial)
        {
            TreeMenuItem item = Session.Invoices.CurrentTreeItem;
            if (item == null) return;

            string _Where = Where.Trim();
            StringBuilder queryBuilder = new StringBuilder();
            queryBuilder.Append("SELECT TOP ");
            queryBuilder.Append(MaxListCount.ToString(CultureInfo.InvariantCulture));
            queryBuilder.Append(" *, " +
                "(SELECT CASE (SELECT COUNT(1) FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id) WHEN 0 THEN '' WHEN 1 THEN (SELECT TOP 1 Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC) ELSE (SELECT Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC OFFSET 1 ROW FETCH NEXT 1 ROW ONLY) END) AS FirstApprover, " +
                "(SELECT CASE (SELECT COUNT(1) FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id) WHEN 0 THEN '' WHEN 1 THEN '' ELSE (SELECT TOP 1 Username FROM TransferLog WHERE TransferLog.EventId = 4 AND TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC) END) AS SecondApprover, " +
                "STUFF((SELECT ', ' + UserLogin FROM Owners WHERE DocumentId = SubItem.Id ORDER BY UserLogin FOR XML PATH(''), TYPE).value('.', 'VARCHAR(MAX)'), 1, 2, '') AS Owners, " +
                "(SELECT COUNT(1) FROM Notes WHERE Regarding = SubItem.Id) AS Notes " +
                "FROM (");
            queryBuilder.Append(item.QueryNoOrder);
            queryBuilder.Append(") AS SubItem");
            if (_Where.Length > 0)
            {
                queryBuilder.Append(" WHERE (");
                queryBuilder.Append(Where);
                queryBuilder.Append(")");
            }
            queryBuilder.Append(" ORDER BY DocId DESC");
            item.FilterQuery = queryBuilder.ToString();

            if (Initial)
            {
                bool shouldSelectAll = _Last == item.FilterQuery;
                _Last = item.FilterQuery;
                LastWhere = Where;
                loadMenuItem(item, true, shouldSelectAll);
            }
            else if (_Last != item.FilterQuery)
            {
                _Last = item.FilterQuery;
                LastWhere = Where;
                loadDataset(false);
            }
        }

        /// <summary>Shows the rows of Item's FilterQuery; LoadColumns lays the columns out for its view.</summary>
        public void loadMenuItem(TreeMenuItem Item, bool LoadColumns, bool SelectAll)
        {
            _MenuItem = Item;
            LoadRows(LoadColumns, SelectAll, Guid.Empty);
        }

        /// <summary>Reloads the rows of the current item's FilterQuery in the same columns.</summary>
        public void loadDataset(bool SelectAll)
        {
            LoadRows(false, SelectAll, Guid.Empty);
        }

        /// <summary>Reloads the rows and keeps the active document active while it is listed.</summary>
        public void RefreshGrid()
        {
            LoadRows(false, false, dg.ActiveRow == null ? Guid.Empty : RowId(dg.ActiveRow));
        }

        private void LoadRows(bool LoadColumns, bool SelectAll, Guid Keep)
        {
            if (_MenuItem == null) return;
            try
            {
                Cursor = Cursors.WaitCursor;
                DataSet ds = Session.Invoices.GetListByQuery(_MenuItem.FilterQuery);
                _Loading = true;
                dg.DataSource = ds != null && ds.Tables.Count > 0 ? ds.Tables[0] : null;
                if (LoadColumns) SetColumns();
                _Loading = false;

                DocumentListLoaded?.Invoke(RowCount);

                UltraGridRow first = dg.Rows.FirstOrDefault(r => RowId(r) == Keep) ?? dg.Rows.FirstOrDefault();
                if (first == null)
                {
                    Session.Invoices.DisplayNoDocument();
                }
                else
                {
                    Activate(first);
                    if (SelectAll)
                        foreach (UltraGridRow r in dg.Rows) r.Selected = true;
                }
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.LoadRows(): " + ex.Message, ex);
            }
            finally
            {
                _Loading = false;
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Shows the fields the item's view lists in the list, in their order and with their
        /// translated captions and alignment; then the user's saved width, visibility and
        /// position of each column.
        /// </summary>
        private void SetColumns()
        {
            ColumnsCollection columns = dg.DisplayLayout.Bands[0].Columns;
            foreach (UltraGridColumn c in columns) c.Hidden = true;

            int position = 0;
            foreach (InvoiceField f in Session.Invoices.GetInvoiceEditFields(_MenuItem.ViewName))
            {
                if (!f.ShowInList || !columns.Exists(f.ColumnName)) continue;
                UltraGridColumn c = columns[f.ColumnName];
                c.Hidden = false;
                c.Header.Caption = Session.Translate.GetColumnText(f.ColumnTranslatorProfile, f.ColumnName, f.Label);
                c.Header.VisiblePosition = position++;
                c.CellAppearance.TextHAlign = f.TextAlign == HorizontalAlignment.Right ? HAlign.Right : HAlign.Left;
            }

            foreach (EditColumnProperty p in Session.EditColumnProperties.GetProperties(_MenuItem))
            {
                if (!columns.Exists(p.ColumnName)) continue;
                UltraGridColumn c = columns[p.ColumnName];
                c.Hidden = !p.Visible;
                c.Width = p.Width;
                c.Header.VisiblePosition = p.DisplayIndex;
            }
        }

        /// <summary>Stores the width, visibility and position of each column for the current item.</summary>
        public void SaveColumns()
        {
            try
            {
                if (_MenuItem == null) return;
                foreach (UltraGridColumn c in dg.DisplayLayout.Bands[0].Columns)
                    Session.EditColumnProperties.SetProperty(_MenuItem.Id, c.Key, c.Width, !c.Hidden, c.Header.VisiblePosition);
                Session.EditColumnProperties.SaveToDisk();
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.SaveColumns(): " + ex.Message, ex);
            }
        }

#endregion

#region "Rows"

        private static Guid RowId(UltraGridRow Row)
        {
            return Guid.TryParse(Convert.ToString(Row.Cells["Id"]?.Value), out Guid id) ? id : Guid.Empty;
        }

        private UltraGridRow RowOf(Guid Id)
        {
            return dg.Rows.FirstOrDefault(r => RowId(r) == Id);
        }

        /// <summary>Makes Row the active and only selected row, and shows its document.</summary>
        private void Activate(UltraGridRow Row)
        {
            _Loading = true;
            try
            {
                dg.ActiveRow = Row;
                dg.Selected.Rows.Clear();
                Row.Selected = true;
            }
            finally
            {
                _Loading = false;
            }
            ShowRow(Row);
        }

        private void ShowRow(UltraGridRow Row)
        {
            if (!(Row.ListObject is DataRowView view)) return;
            Session.Invoices.CurrentRow = view.Row;
            Session.Invoices.ShowDocument(RowId(Row));
        }

        private void dg_BeforeRowActivate(object sender, RowEventArgs e)
        {
            if (!_Loading) ShowRow(e.Row);
        }

        private void dg_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.P) DoPrint?.Invoke();
        }

        /// <summary>Moves to the next or previous shown row.</summary>
        private void Invoices_onChangeRow(bool NextDocument)
        {
            UltraGridRow active = dg.ActiveRow;
            if (active == null) return;
            IEnumerable<UltraGridRow> rows = NextDocument ? dg.Rows.Skip(active.Index + 1) : dg.Rows.Take(active.Index).Reverse();
            UltraGridRow row = rows.FirstOrDefault(r => !r.Hidden);
            if (row != null) Activate(row);
        }

        /// <summary>Writes the item's new accounting status into its row.</summary>
        public void Invoices_onAccountingChanged(ItemAccountingStatus Status, Guid Item)
        {
            UltraGridCell cell = RowOf(Item)?.Cells["AccountingStatus"];
            if (cell != null) cell.Value = (int)Status;
        }

        public void HideSelectedDocuments()
        {
            HideRows(SelectedRows.ToList());
        }

        public void HideDocumentRow(Guid docId)
        {
            UltraGridRow row = RowOf(docId);
            if (row != null) HideRows(new List<UltraGridRow> { row });
        }

        /// <summary>
        /// Hides the rows of documents that left the list. When the active row goes, the next shown
        /// row (or else the one before it) becomes active; with none left no document is shown.
        /// </summary>
        private void HideRows(List<UltraGridRow> Rows)
        {
            UltraGridRow active = dg.ActiveRow;
            if (active != null && Rows.Contains(active))
            {
                UltraGridRow next = dg.Rows.Skip(active.Index + 1).Concat(dg.Rows.Take(active.Index).Reverse())
                    .FirstOrDefault(r => !r.Hidden && !Rows.Contains(r));
                if (next != null)
                {
                    Activate(next);
                }
                else
                {
                    dg.ActiveRow = null;
                    Session.Invoices.DisplayNoDocument();
                }
            }
            foreach (UltraGridRow r in Rows) r.Hidden = true;
        }

#endregion

#region "Payment and company"

        public void doStartPaymentFlow()
        {
            StartPaymentFlow(GetSelectedRows());
        }

        /// <summary>Approves each selected document without export and starts the payment flow of those whose approval accepted them.</summary>
        public void DoApproveAndStartPaymentFlow()
        {
            List<Guid> approved = new List<Guid>();
            try
            {
                foreach (Guid id in GetSelectedRows())
                    if (Session.Flow.ApproveDocument(id, true) == FlowStatus.FlowAccepted) approved.Add(id);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.DoApproveAndStartPaymentFlow(): " + ex.Message, ex);
            }
            StartPaymentFlow(approved);
        }

        /// <summary>
        /// Puts each document into the payment flow profile unless its validation has a message
        /// that is not optional. Every message is shown afterwards; a document that went into the
        /// flow leaves the list.
        /// </summary>
        private void StartPaymentFlow(List<Guid> Documents)
        {
            try
            {
                StepflowProfile profile = Session.Flow.GetPaymentFlowProfile();
                StringBuilder messages = new StringBuilder();
                foreach (Guid id in Documents)
                {
                    var validation = Session.Flow.ValidatePaymentFlowProfile(id);
                    if (validation != null)
                    {
                        foreach (var m in validation) messages.AppendLine(DocId(id) + ": " + m.Message);
                        if (validation.Any(m => !m.Optional)) continue;
                    }
                    if (Session.Flow.CreateFlow(id, profile)) HideDocumentRow(id);
                }
                if (messages.Length > 0)
                    MessageBox.Show(messages.ToString(), Session.Translate.GetText("STARTPAYMENTFLOW"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.StartPaymentFlow(): " + ex.Message, ex);
            }
        }

        /// <summary>Sends each selected document to payment again; a sent document leaves the list.</summary>
        public void doSendToPayment()
        {
            try
            {
                foreach (Guid id in GetSelectedRows())
                    if (Session.ApiClient.ReCreatePayment(id)) HideDocumentRow(id);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.doSendToPayment(): " + ex.Message, ex);
            }
        }

        /// <summary>Moves each selected document to a company the user picks; moved documents leave the list.</summary>
        public void MoveDocuments()
        {
            try
            {
                if (GetSelectedRows().Count == 0) return;
                string serial = SelectCompany();
                if (serial == null) return;

                StringBuilder messages = new StringBuilder();
                foreach (Guid id in GetSelectedRows())
                {
                    var result = Session.ApiClient.MoveDocumentToCompany(Convert.ToInt32(DocId(id), CultureInfo.InvariantCulture), serial);
                    if (result != null && result.Success) HideDocumentRow(id);
                    else messages.AppendLine(DocId(id) + ": " + result?.ErrorMessage);
                }
                Session.Invoices.ReloadTreeMenuRowCounts();
                if (messages.Length > 0)
                    MessageBox.Show(messages.ToString(), Session.Translate.GetText("MOVE_DOCUMENTS"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("DocListControl.MoveDocuments(): " + ex.Message, ex);
            }
        }

        private string DocId(Guid Id)
        {
            return Convert.ToString(RowOf(Id)?.Cells["DocId"]?.Value, CultureInfo.InvariantCulture);
        }

        /// <summary>The serial of the company picked among the user's other companies, or null.</summary>
        private string SelectCompany()
        {
            var companies = (Session.ApiClient.GetCompanies() ?? new List<Library.DTO.CustomerInfo>())
                .Where(c => c.Serial != Session.Invoices.CurrentDatabase.Serialnumber).ToList();
            using (Form form = new Form { Text = Session.Translate.GetText("MOVE_DOCUMENTS_TO_COMPANY"), ClientSize = new Size(300, 68), FormBorderStyle = FormBorderStyle.FixedDialog, MaximizeBox = false, MinimizeBox = false, ShowInTaskbar = false, StartPosition = FormStartPosition.CenterParent })
            {
                ComboBox list = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Bounds = new Rectangle(12, 12, 276, 21), DisplayMember = "DisplayName", ValueMember = "Serial", DataSource = companies };
                Button ok = new Button { Text = Session.Translate.GetText("OK"), DialogResult = DialogResult.OK, Bounds = new Rectangle(132, 39, 75, 23) };
                Button cancel = new Button { Text = Session.Translate.GetText("CANCEL"), DialogResult = DialogResult.Cancel, Bounds = new Rectangle(213, 39, 75, 23) };
                form.Controls.AddRange(new Control[] { list, ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog(this) == DialogResult.OK ? list.SelectedValue as string : null;
            }
        }

#endregion
    }
}
