/*
 * Edits one contract row of the VENDORARCHIEVE view through editors built from the session's field
 * list. Initialize stores the session and fills the field-to-editor map, and Create, Open, ShowRow
 * and Save all walk that map. Create builds a fresh row locally, while Open fetches one through
 * the session. ShowRow copies the row into the editors, and Save copies the editors back, passes
 * the row to SaveRow and raises Saved with its id. The close button only raises Closed for the
 * host.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Syveza;
using Syveza.Entities;

namespace ContractArchive
{
    /// <summary>
    /// Detail editor of one contract: an editor for each field of the VENDORARCHIEVE view, filled
    /// from the contract's item row and written back to it on save.
    /// </summary>
    public class ItemDetails : UserControl
    {
        private const string ViewName = "VENDORARCHIEVE";

        public event EventHandler Closed;
        internal event EventHandler<SavedEventArgs> Saved;

        private Session _session = null;
        private DataRow _row = null;
        /// <summary>
        /// Keyed by field so Save can check each editor's IsReadonly flag and column name.
        /// </summary>
        private readonly Dictionary<InvoiceField, Control> _editors = new Dictionary<InvoiceField, Control>();
        private TableLayoutPanel fieldPanel;
        private FlowLayoutPanel buttonPanel;
        private UltraButton btnSave;
        private UltraButton btnClose;

        public ItemDetails()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Builds one captioned editor per field of the view, in the fields' sort order.
        /// </summary>
        public void Initialize(Session session)
        {
            _session = session;
            // Panel and map are cleared together so a repeated Initialize rebuilds both in step.
            fieldPanel.Controls.Clear();
            _editors.Clear();
            foreach (InvoiceField field in _session.Invoices.GetInvoiceEditFields(ViewName))
            {
                Control editor = CreateEditor(field);
                // Read-only fields are shown but disabled, and Save also skips them, so their row
                // values are never overwritten.
                editor.Enabled = !field.IsReadonly;
                UltraLabel label = new UltraLabel();
                label.AutoSize = true;
                label.Text = _session.Translate.GetColumnText(field.ColumnTranslatorProfile, field.ColumnName, field.Label);
                // The panel has two columns, so adding the label and then the editor puts each
                // pair on one line.
                fieldPanel.Controls.Add(label);
                fieldPanel.Controls.Add(editor);
                _editors.Add(field, editor);
            }
            btnSave.Text = _session.Translate.GetText("SAVE");
            btnClose.Text = _session.Translate.GetText("CLOSE");
        }

        /// <summary>
        /// Starts a new contract: a blank row with a new id and a column for each field, typed as
        /// its editor's value so dates and amounts are sent as such.
        /// </summary>
        public void Create()
        {
            DataTable table = new DataTable(ViewName);
            table.Columns.Add("id", typeof(Guid));
            foreach (KeyValuePair<InvoiceField, Control> pair in _editors)
                if (!table.Columns.Contains(pair.Key.ColumnName)) table.Columns.Add(pair.Key.ColumnName, ValueType(pair.Value));
            _row = table.NewRow();
            _row["id"] = Guid.NewGuid();
            table.Rows.Add(_row);
            ShowRow();
        }

        /// <summary>
        /// Opens the contract with this id; an id the server does not know leaves the editor disabled.
        /// </summary>
        public void Open(Guid id)
        {
            _row = _session.Invoices.GetItemRowById(id);
            ShowRow();
        }

        private void ShowRow()
        {
            // A null row, as when Open gets nothing back, disables the whole control and blanks
            // every editor.
            this.Enabled = _row != null;
            // Columns the row lacks are shown as empty rather than read, since the indexer would
            // throw.
            foreach (KeyValuePair<InvoiceField, Control> pair in _editors)
                SetValue(pair.Value, _row != null && _row.Table.Columns.Contains(pair.Key.ColumnName) ? _row[pair.Key.ColumnName] : null);
        }

        /// <summary>
        /// Writes the editors into the row and saves it as the current item.
        /// </summary>
        internal bool Save()
        {
            // There is nothing to save before Create or an Open that found a row.
            if (_row == null) return false;
            // An empty editor becomes DBNull because a DataRow column takes DBNull for a missing
            // value, not null. Read-only fields and columns the row lacks are left untouched.
            foreach (KeyValuePair<InvoiceField, Control> pair in _editors)
                if (!pair.Key.IsReadonly && _row.Table.Columns.Contains(pair.Key.ColumnName))
                    _row[pair.Key.ColumnName] = GetValue(pair.Value) ?? DBNull.Value;

            if (!_session.Invoices.SaveRow(_row)) return false;
            // Saved fires only when SaveRow reports success. The id is read from the row, so
            // listeners get the saved contract's id.
            Saved?.Invoke(this, new SavedEventArgs(_row["id"].AsGuid()));
            return true;
        }

        private static Control CreateEditor(InvoiceField field)
        {
            switch (field.ColumnType)
            {
                case Syveza.Enumerations.enumColumnType.DATO:
                    return new UltraDateTimeEditor() { Width = 150 };
                case Syveza.Enumerations.enumColumnType.MONEY:
                case Syveza.Enumerations.enumColumnType.NUMERIC:
                    return new UltraNumericEditor() { Width = 150, Nullable = true, TextAlign = field.TextAlign };
                case Syveza.Enumerations.enumColumnType.BIT:
                    return new UltraCheckEditor();
                case Syveza.Enumerations.enumColumnType.NOTE:
                    return new UltraTextEditor() { Width = 400, Height = 60, Multiline = true, ScrollBars = ScrollBars.Vertical };
                default:
                    return new UltraTextEditor() { Width = 300 };
            }
        }

        private static void SetValue(Control editor, object value)
        {
            // Editors receive null rather than DBNull, so date and numeric editors show empty.
            if (value == DBNull.Value) value = null;
            if (editor is UltraDateTimeEditor) ((UltraDateTimeEditor)editor).Value = value;
            else if (editor is UltraNumericEditor) ((UltraNumericEditor)editor).Value = value;
            else if (editor is UltraCheckEditor) ((UltraCheckEditor)editor).Checked = value.AsBoolean();
            else editor.Text = value.AsString();
        }

        private static Type ValueType(Control editor)
        {
            // Must match the editor types CreateEditor builds, so that Create's column types
            // accept what GetValue returns.
            if (editor is UltraDateTimeEditor) return typeof(DateTime);
            if (editor is UltraNumericEditor) return typeof(decimal);
            if (editor is UltraCheckEditor) return typeof(bool);
            return typeof(string);
        }

        /// <summary>
        /// The editor's value as the row takes it: a date, a number, a bit, or text; empty is null.
        /// </summary>
        private static object GetValue(Control editor)
        {
            if (editor is UltraDateTimeEditor) return ((UltraDateTimeEditor)editor).Value;
            if (editor is UltraNumericEditor) return ((UltraNumericEditor)editor).Value;
            // A check editor never yields null, so an unchecked bit is saved as false, not DBNull.
            if (editor is UltraCheckEditor) return ((UltraCheckEditor)editor).Checked;
            // Empty text becomes null, which Save writes as DBNull.
            return editor.Text == "" ? null : editor.Text;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                // Exceptions from saving, including those from SaveRow, are reported through the
                // session instead of escaping the click handler.
                Save();
            }
            catch (Exception ex)
            {
                _session.Exceptions.Report("ItemDetails.btnSave_Click: " + ex.Message, ex);
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            // Only raises Closed; the host decides what closing does.
            Closed?.Invoke(this, EventArgs.Empty);
        }

        private void InitializeComponent()
        {
            this.fieldPanel = new TableLayoutPanel();
            this.buttonPanel = new FlowLayoutPanel();
            this.btnSave = new UltraButton();
            this.btnClose = new UltraButton();
            this.buttonPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // fieldPanel
            // 
            this.fieldPanel.AutoSize = true;
            this.fieldPanel.ColumnCount = 2;
            this.fieldPanel.Dock = DockStyle.Top;
            this.fieldPanel.Name = "fieldPanel";
            this.fieldPanel.Padding = new Padding(10);
            // 
            // buttonPanel
            // 
            this.buttonPanel.Controls.Add(this.btnSave);
            this.buttonPanel.Controls.Add(this.btnClose);
            this.buttonPanel.Dock = DockStyle.Top;
            this.buttonPanel.Height = 34;
            this.buttonPanel.Name = "buttonPanel";
            // 
            // btnSave
            // 
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new Size(100, 25);
            this.btnSave.Text = "Gem";
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            // 
            // btnClose
            // 
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new Size(100, 25);
            this.btnClose.Text = "Luk";
            this.btnClose.Click += new EventHandler(this.btnClose_Click);
            // 
            // ItemDetails
            // 
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.Controls.Add(this.fieldPanel);
            this.Controls.Add(this.buttonPanel);
            this.Name = "ItemDetails";
            this.Size = new Size(800, 500);
            this.buttonPanel.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
