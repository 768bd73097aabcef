/*
 * Initialize creates the template library once, sets the Add button by the TEMPLATES write
 * permission, applies the search string and loads the grid. LoadData shows the first table of the
 * library's dataset, narrowed to one creditor when Creditor is set, with only the listed columns
 * shown. Enter or a double-click on a row goes to ChooseFocused, which either stores the id and
 * raises the selection event or opens the edit dialog. Adding, editing and refreshing all force
 * the library to reload before the grid is rebound.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using BFOnline.AccountingTemplate.Library;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using Syveza;
using Syveza.Entities;
using static Syveza.Enumerations;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate
{
    /// <summary>
    /// List of accounting templates with a find box. In search mode, choosing a row raises
    /// onSelectedTemplate; otherwise it opens the template for editing. In search mode only
    /// templates active today are listed.
    /// </summary>
    public class ctrlAccountingTemplates : UserControl
    {
        // The list columns in display order, with the translation key of each caption.
        private static readonly string[] ListColumns = { "name", "creditornumber", "creditorname", "amount", "startdate", "enddate", "active" };
        /// <summary>
        /// Matched to ListColumns by position; LoadData reads ListCaptions[i] for column i, so both
        /// arrays must keep the same length and order.
        /// </summary>
        private static readonly string[] ListCaptions = { "NAME", "CRED_NO", "CREDITOR", "TMPL_AMOUNT", "TMPL_STARTDATE", "TMPL_ENDDATE", "TMPL_ACTIVE" };

        public event AccountingTemplateSelectedEventHandler onSelectedTemplate;
        public bool SearchMode { get; set; }

        /// <summary>
        /// When not empty, only the templates of this creditor number are listed.
        /// </summary>
        public string Creditor { get; set; } = "";

        /// <summary>
        /// Created in Initialize. LoadData, ReloadData and SelectedTemplate use it, so Initialize
        /// must run before them.
        /// </summary>
        private AccountingTemplatesClass _accClass;
        /// <summary>
        /// Guid.Empty means no row has been chosen. Only ChooseFocused in search mode changes it.
        /// </summary>
        private Guid _SelectedId = Guid.Empty;

        internal ToolStrip ToolStrip1;
        internal ToolStripButton btnUpdate;
        internal ToolStripButton btnAdd;
        internal ToolStripButton btnEdit;
        internal DevExpress.XtraGrid.GridControl gridControl1;
        internal GridView gridView1;
        private System.ComponentModel.IContainer components = null;

        public ctrlAccountingTemplates()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The search string goes into the find box before the data is loaded, so the first load
        /// shows only the matching rows.
        /// </summary>
        public void Initialize(string searchString)
        {
            if (_accClass == null)
                _accClass = new AccountingTemplatesClass(SharedSession.Session, false);
            btnAdd.Visible = SharedSession.Session.AccessControl.Permissions.GetPermission("TEMPLATES").Write;
            btnAdd.Text = SharedSession.Session.Translate.GetText("ADD");
            btnEdit.Text = SharedSession.Session.Translate.GetText("EDIT");
            gridView1.ApplyFindFilter(searchString);
            LoadData();
        }

        private void LoadData()
        {
            try
            {
                DataTable table = _accClass.ItemsAsDataset(SearchMode).Tables[0];
                if (Creditor.Length > 0)
                    table = new DataView(table, "creditornumber = '" + Creditor.Replace("'", "''") + "'", "", DataViewRowState.CurrentRows).ToTable();
                gridControl1.DataSource = table;
                // Field names are lowercased before lookup. For example, "CreditorName" becomes
                // "creditorname", found at index 2, so it shows third with the CREDITOR caption.
                // Columns not in the list, such as id, are hidden.
                foreach (GridColumn c in gridView1.Columns)
                {
                    int i = Array.IndexOf(ListColumns, c.FieldName.ToLower());
                    c.Visible = i >= 0;
                    if (i < 0)
                        continue;
                    c.VisibleIndex = i;
                    c.Caption = SharedSession.Session.Translate.GetText(ListCaptions[i]);
                }
                gridView1.BestFitColumns();
                // With no rows there is nothing to edit, so the Edit button is disabled.
                btnEdit.Enabled = table.Rows.Count > 0;
            }
            catch (Exception ex)
            {
                // Errors are reported to the session and not rethrown.
                SharedSession.Session.Exceptions.Report("ctrlAccountingTemplates.LoadData():" + ex.Message, ex);
            }
        }

        /// <summary>
        /// The template of the row last chosen, looked up again through the template library; null
        /// when no row was chosen.
        /// </summary>
        public AccountingTemplateEntity SelectedTemplate
        {
            get { return _SelectedId == Guid.Empty ? null : _accClass.Item(_SelectedId); }
        }

        /// <summary>
        /// Reads the id cell of the focused row. A null or DBNull value gives Guid.Empty; otherwise
        /// the value's text is parsed as a Guid.
        /// </summary>
        private Guid FocusedId()
        {
            object id = gridView1.GetRowCellValue(gridView1.FocusedRowHandle, "id");
            return id == null || id == DBNull.Value ? Guid.Empty : new Guid(id.ToString());
        }

        /// <summary>
        /// Opens the focused template in the edit dialog, then reloads the list from the database.
        /// </summary>
        public void EditSelected()
        {
            Guid id = FocusedId();
            if (id == Guid.Empty)
                return;
            frmAccountingTemplate form = new frmAccountingTemplate();
            form.Initialize(id);
            form.ShowDialog(this);
            ReloadData();
        }

        /// <summary>
        /// The forced reload refreshes the library's data before LoadData rebinds the grid.
        /// </summary>
        private void ReloadData()
        {
            _accClass.GetAccountingTemplates(CollectionLoadOption.ForceReload);
            LoadData();
        }

        /// <summary>
        /// The event carries no arguments, so subscribers read SelectedTemplate. The id is stored
        /// even when it is empty.
        /// </summary>
        private void ChooseFocused()
        {
            if (SearchMode)
            {
                _SelectedId = FocusedId();
                if (onSelectedTemplate != null)
                    onSelectedTemplate();
            }
            else
                EditSelected();
        }

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            ReloadData();
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            frmAccountingTemplate form = new frmAccountingTemplate();
            // A new template built on the session goes into the dialog, and the list reloads
            // however the dialog was closed.
            form.Initialize(new AccountingTemplateEntity(ref SharedSession.Session));
            form.ShowDialog(this);
            ReloadData();
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            EditSelected();
        }

        private void gridView1_DoubleClick(object sender, EventArgs e)
        {
            // Only double-clicks on a data cell count; clicks on headers or empty space are
            // ignored.
            GridHitInfo info = gridView1.CalcHitInfo(((DevExpress.Utils.DXMouseEventArgs)e).Location);
            if (info.InRowCell)
                ChooseFocused();
        }

        private void gridView1_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                ChooseFocused();
                // Suppressing the key keeps Enter from going on to the grid after the row is
                // chosen.
                e.SuppressKeyPress = true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Find panel always visible, searching name, creditornumber and creditorname. The grid is
        /// read-only, so a double-click chooses a row instead of starting an edit.
        /// </summary>
        private void InitializeComponent()
        {
            this.ToolStrip1 = new ToolStrip();
            this.btnUpdate = new ToolStripButton();
            this.btnAdd = new ToolStripButton();
            this.btnEdit = new ToolStripButton();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new GridView();
            this.ToolStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            this.SuspendLayout();
            //
            // ToolStrip1
            //
            this.ToolStrip1.Items.AddRange(new ToolStripItem[] { this.btnUpdate, this.btnAdd, this.btnEdit });
            this.ToolStrip1.Location = new Point(0, 0);
            this.ToolStrip1.Name = "ToolStrip1";
            this.ToolStrip1.Size = new Size(587, 25);
            this.ToolStrip1.TabIndex = 0;
            this.btnUpdate.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.btnUpdate.Image = Properties.Resources.RepeatHS;
            this.btnUpdate.ImageTransparentColor = Color.Magenta;
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new Size(23, 22);
            this.btnUpdate.Click += new EventHandler(this.btnUpdate_Click);
            this.btnAdd.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.btnAdd.Image = Properties.Resources.AddTableHS;
            this.btnAdd.ImageTransparentColor = Color.Magenta;
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new Size(23, 22);
            this.btnAdd.Click += new EventHandler(this.btnAdd_Click);
            this.btnEdit.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.btnEdit.Image = Properties.Resources.EditTableHS;
            this.btnEdit.ImageTransparentColor = Color.Magenta;
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Size = new Size(23, 22);
            this.btnEdit.Click += new EventHandler(this.btnEdit_Click);
            //
            // gridControl1
            //
            this.gridControl1.Dock = DockStyle.Fill;
            this.gridControl1.Location = new Point(0, 25);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new Size(587, 401);
            this.gridControl1.TabIndex = 1;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gridView1 });
            //
            // gridView1
            //
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsFind.AlwaysVisible = true;
            this.gridView1.OptionsFind.FindFilterColumns = "name;creditornumber;creditorname";
            this.gridView1.OptionsFind.ShowFindButton = false;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.DoubleClick += new EventHandler(this.gridView1_DoubleClick);
            this.gridView1.KeyDown += new KeyEventHandler(this.gridView1_KeyDown);
            //
            // ctrlAccountingTemplates
            //
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.ToolStrip1);
            this.Name = "ctrlAccountingTemplates";
            this.Size = new Size(587, 426);
            this.ToolStrip1.ResumeLayout(false);
            this.ToolStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
