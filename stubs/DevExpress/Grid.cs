// Stand-in for DevExpress WinForms (not the vendor's code): DevExpress.XtraGrid. The GridControl is
// a WinForms DataGridView; its GridView binds the DataSource (DataTable, DataView, list) to it,
// makes a column for each GridColumn, maps row handles to grid rows, raises the view's events from
// the grid's, and edits a cell through an editor made from the column's repository item (shown
// over the cell). The "new item row" is a pending row added to the list when the user moves below
// the last row. Only the members the program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;
        object dataSource; BaseView mainView;
        public GridControl()
        {
            AutoGenerateColumns = false;
            ReadOnly = true;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            RowHeadersVisible = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
            BackgroundColor = SystemColors.Window;
            BorderStyle = BorderStyle.None;
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            EditMode = DataGridViewEditMode.EditProgrammatically;
        }
        public new object DataSource { get { return dataSource; } set { dataSource = value; (mainView as ColumnView)?.Bind(); } }
        public new string DataMember { get; set; }
        public BaseView MainView
        {
            get { return mainView; }
            set { mainView = value; if (value != null) { value.GridControl = this; if (!ViewCollection.Contains(value)) ViewCollection.Add(value); (value as ColumnView)?.Bind(); } }
        }
        /// <summary>
        /// Setting FocusedView is ignored in this stub, so the getter always returns MainView; in
        /// XtraGrid, setting it moves the focus to the given view, such as a detail view.
        /// </summary>
        public BaseView FocusedView { get { return mainView; } set { } }
        public BaseView DefaultView => mainView;
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();
        public event KeyEventHandler ProcessGridKey;
        public ToolTipController ToolTipController { get; set; }
        /// <summary>
        /// BeginUpdate and EndUpdate do nothing in this stub, so every change repaints and re-syncs
        /// at once. In XtraGrid, BeginUpdate holds off repainting the control until the matching
        /// EndUpdate call.
        /// </summary>
        public void BeginUpdate() { }
        /// <summary>
        /// Because BeginUpdate does nothing here, EndUpdate has no held-back changes to apply.
        /// </summary>
        public void EndUpdate() { }
        public void BeginInit() { }
        public void EndInit() { (mainView as ColumnView)?.Bind(); }
        // A changed row is posted before the focus leaves it, and keeps the focus when the view refuses it.
        protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
        {
            if (rowIndex >= 0 && rowIndex != CurrentCellAddress.Y && mainView is GridView v && !v.LeaveRow()) return false;
            return base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
        }
        // A press on a cell takes the focus first, which posts an open editor's value: in a sorted list that can move the
        // rows, and the focus goes to the row pressed where it now stands (leaving the edited row posts it).
        protected override void WndProc(ref Message m)
        {
            var hit = m.Msg == 0x0201 ? HitTest((short)(long)m.LParam, (short)((long)m.LParam >> 16)) : null;
            var pressed = hit?.Type == DataGridViewHitTestType.Cell ? Rows[hit.RowIndex].DataBoundItem : null;
            base.WndProc(ref m);
            var row = pressed == null || hit.RowIndex < Rows.Count && Rows[hit.RowIndex].DataBoundItem == pressed ? null : Rows.Cast<DataGridViewRow>().FirstOrDefault(r => r.DataBoundItem == pressed);
            if (row != null && CurrentCell != null) try { CurrentCell = row.Cells[CurrentCell.ColumnIndex]; } catch (InvalidOperationException) { }
        }
        // A header sorts on a left click only (Mono's grid sorts on any button; the right one opens the column menu).
        protected override void OnColumnHeaderMouseClick(DataGridViewCellMouseEventArgs e) { if (e.Button == MouseButtons.Left) base.OnColumnHeaderMouseClick(e); }
        // The view handles Enter, Tab and arrows itself.
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (mainView is GridView v && v.HandleGridKey(keyData)) return true;
            return base.ProcessDialogKey(keyData);
        }
        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            ProcessGridKey?.Invoke(this, e);
            if (e.Handled) return true;
            if (mainView is GridView v && v.HandleGridKey(e.KeyData)) return true;
            return base.ProcessDataGridViewKey(e);
        }
    }
    public class ControlNavigator { public AppearanceObject Appearance { get; } = new AppearanceObject(); public bool ShowToolTips { get; set; } }
}

namespace DevExpress.XtraGrid.Controls
{
    /// <summary>The grid's find box: typing filters the view's rows after FindDelay ms.</summary>
    public class FindControl : UserControl
    {
        readonly Timer timer = new Timer();
        bool setting;
        internal FindControl(GridView view, int delay)
        {
            View = view;
            Height = 28;
            Padding = new Padding(4);
            FindEdit.Dock = DockStyle.Fill;
            Controls.Add(FindEdit);
            timer.Interval = Math.Max(1, delay);
            timer.Tick += (s, e) => { timer.Stop(); view.ApplyFindFilter(FindEdit.Text); };
            FindEdit.EditValueChanged += (s, e) => { if (!setting) { timer.Stop(); timer.Start(); } };
        }
        internal void SetText(string text) { setting = true; try { FindEdit.Text = text; } finally { setting = false; } }
        public TextEdit FindEdit { get; } = new TextEdit();
        public ColumnView View { get; }
        protected override void Dispose(bool disposing) { if (disposing) timer.Dispose(); base.Dispose(disposing); }
    }
}

namespace DevExpress.XtraGrid.Localization
{
    public enum GridStringId { ColumnViewExceptionMessage, CustomizationFormText, MenuColumnColumnCustomization, MenuColumnHideColumn }
    /// <summary>Texts of the grid's own messages, which a program may replace by setting Active.</summary>
    public class GridLocalizer
    {
        static GridLocalizer active = new GridLocalizer();
        public static GridLocalizer Active { get { return active; } set { active = value ?? new GridLocalizer(); } }
        public virtual string GetLocalizedString(GridStringId id)
        {
            switch (id)
            {
                case GridStringId.ColumnViewExceptionMessage: return " Do you want to correct the value?";
                case GridStringId.CustomizationFormText: return "Customization";
                case GridStringId.MenuColumnColumnCustomization: return "Column Chooser";
                case GridStringId.MenuColumnHideColumn: return "Hide This Column";
                default: return id.ToString();
            }
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        bool allowEdit = true, readOnly, allowFocus = true;
        public bool AllowEdit { get { return allowEdit; } set { allowEdit = value; } }
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; } }
        public bool AllowFocus { get { return allowFocus; } set { allowFocus = value; } }
        public bool TabStop { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public DefaultBoolean AllowSort { get; set; }
        public DefaultBoolean AllowGroup { get; set; }
        public bool AllowShowHide { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
        public DefaultBoolean AllowFilter { get; set; }
        public DefaultBoolean Printable { get; set; }
    }
    public class OptionsColumnFilter { public bool AllowFilter { get; set; } = true; }

    public class GridColumn : Component
    {
        internal ColumnView view;
        internal DataGridViewColumn dgv;
        string fieldName = "", caption; bool visible; int visibleIndex = -1, width = 75;
        public GridColumn() { AppearanceCell.Changed += (s, e) => Sync(); AppearanceHeader.Changed += (s, e) => Sync(); }
        void Sync() { view?.SyncColumns(); }
        public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; Sync(); } }
        public string Caption { get { return caption ?? fieldName; } set { caption = value; Sync(); } }
        public bool Visible
        {
            get { return visible; }
            set { visible = value; if (value && visibleIndex < 0) visibleIndex = view == null ? 0 : view.Columns.Count(c => c.visible && c != this); if (!value) visibleIndex = -1; Sync(); }
        }
        public int VisibleIndex
        {
            get { return visible ? visibleIndex : -1; }
            set { visibleIndex = value; visible = value >= 0; Sync(); }
        }
        public int AbsoluteIndex => view?.Columns.IndexOf(this) ?? -1;
        public int Width { get { return dgv?.Width ?? width; } set { width = value; Sync(); } }
        public int MinWidth { get; set; }
        public int MaxWidth { get; set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public string ToolTip { get; set; }
        public int GroupIndex { get; set; } = -1;
        public int SortIndex { get; set; } = -1;
        public Data.ColumnSortOrder SortOrder { get; set; }
        public Data.UnboundColumnType UnboundType { get; set; }
        public Type ColumnType { get { return view?.FieldType(fieldName) ?? typeof(object); } }
        public RepositoryItem ColumnEdit { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public ColumnView View => view;
        public bool ReadOnly => OptionsColumn.ReadOnly || !OptionsColumn.AllowEdit;
        public FixedStyle Fixed { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public void BestFit() { dgv?.DataGridView?.AutoResizeColumn(dgv.Index); }
        public override string ToString() => Caption.Length > 0 ? Caption : FieldName;
    }
    public enum FixedStyle { None, Left, Right }
    public enum ShowButtonModeEnum { Default, ShowAlways }

    public class GridColumnCollection : Collection<GridColumn>
    {
        readonly ColumnView view;
        public GridColumnCollection(ColumnView view) { this.view = view; }
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.Ordinal)) ?? this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public GridColumn ColumnByFieldName(string fieldName) => this[fieldName];
        public GridColumn Add() { var c = new GridColumn(); Add(c); return c; }
        public GridColumn AddVisible(string fieldName) => AddVisible(fieldName, ""); // XtraGrid gives it no caption
        public GridColumn AddVisible(string fieldName, string caption)
        {
            var c = new GridColumn { FieldName = fieldName, Caption = caption };
            Add(c);
            c.Visible = true;
            return c;
        }
        public void AddRange(GridColumn[] columns) { view.BeginUpdate(); foreach (var c in columns) Add(c); view.EndUpdate(); }
        protected override void InsertItem(int index, GridColumn item)
        {
            item.view = view;
            if (item.Visible && item.VisibleIndex < 0) item.VisibleIndex = this.Count(c => c.Visible);
            base.InsertItem(index, item); view.SyncColumns();
        }
        protected override void RemoveItem(int index) { this[index].view = null; base.RemoveItem(index); view.SyncColumns(); }
        protected override void ClearItems() { foreach (var c in this) c.view = null; base.ClearItems(); view.SyncColumns(); }
    }
}
