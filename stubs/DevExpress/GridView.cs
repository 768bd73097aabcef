// Stand-in for DevExpress WinForms (not the vendor's code): the grid's views
// (DevExpress.XtraGrid.Views.Base / .Grid / .Grid.ViewInfo), their options and event arguments.
// See Grid.cs for how a view drives its GridControl (a DataGridView). Only the members the
// program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        public GridControl GridControl { get { return grid; } set { if (grid == value) return; grid = value; OnGridControlChanged(); } }
        protected virtual void OnGridControlChanged() { }
        public string Name { get; set; }
        public object Tag { get; set; }
        public virtual bool IsEditing => false;
        /// <summary>
        /// BeginInit and EndInit do nothing in this stub; in XtraGrid they bracket initialization,
        /// and the view holds back its layout and updates until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>
        /// BaseView's BeginUpdate and EndUpdate do nothing here (ColumnView below overrides them
        /// with a nesting counter); in XtraGrid they stop the view from repainting until the
        /// matching EndUpdate.
        /// </summary>
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public virtual void RefreshData() { grid?.Refresh(); }
        public void Invalidate() { grid?.Invalidate(); }
        public object DataSource => grid?.DataSource;
        public virtual bool PostEditor() => true;
        public virtual void Focus() { grid?.Focus(); }
        public object GetViewInfo() => new DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo(this as DevExpress.XtraGrid.Views.Grid.GridView);
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn) { PrevFocusedColumn = prevFocusedColumn; FocusedColumn = focusedColumn; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);
    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
    public class RowObjectEventArgs : EventArgs
    {
        public RowObjectEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }
    public delegate void RowObjectEventHandler(object sender, RowObjectEventArgs e);
    public class ValidateRowEventArgs : RowObjectEventArgs
    {
        public ValidateRowEventArgs(int rowHandle, object row) : base(rowHandle, row) { }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
    }
    public delegate void ValidateRowEventHandler(object sender, ValidateRowEventArgs e);
    public class InvalidRowExceptionEventArgs : EventArgs
    {
        public InvalidRowExceptionEventArgs(int rowHandle, object row, string errorText) { RowHandle = rowHandle; Row = row; ErrorText = errorText; }
        public int RowHandle { get; }
        public object Row { get; }
        public string ErrorText { get; set; }
        public string WindowCaption { get; set; } = "Error";
        public ExceptionMode ExceptionMode { get; set; } = ExceptionMode.DisplayError;
        public Exception Exception { get; set; }
    }
    public delegate void InvalidRowExceptionEventHandler(object sender, InvalidRowExceptionEventArgs e);
    public class InvalidValueExceptionEventArgs : EventArgs
    {
        public InvalidValueExceptionEventArgs(string errorText, object value) { ErrorText = errorText; Value = value; }
        public string ErrorText { get; set; }
        public object Value { get; }
        public string WindowCaption { get; set; } = "Error";
        public ExceptionMode ExceptionMode { get; set; } = ExceptionMode.DisplayError;
    }
    public delegate void InvalidValueExceptionEventHandler(object sender, InvalidValueExceptionEventArgs e);
    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public CustomColumnDisplayTextEventArgs(int listSourceRowIndex, GridColumn column, object value, string displayText) { ListSourceRowIndex = listSourceRowIndex; Column = column; Value = value; DisplayText = displayText; }
        public int ListSourceRowIndex { get; }
        public GridColumn Column { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
        /// <summary>
        /// IsForGroupRow is always false in this stub, because DisplayText raises
        /// CustomColumnDisplayText for cells only; in XtraGrid it is true when the text is asked
        /// for a group row.
        /// </summary>
        public bool IsForGroupRow => false;
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);
    public class CustomColumnDataEventArgs : EventArgs
    {
        public CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex, object row, object value, bool isGetData) { Column = column; ListSourceRowIndex = listSourceRowIndex; Row = row; Value = value; IsGetData = isGetData; }
        public GridColumn Column { get; }
        public int ListSourceRowIndex { get; }
        public object Row { get; }
        public object Value { get; set; }
        public bool IsGetData { get; }
    }
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);
    public class ColumnEventArgs : EventArgs
    {
        public ColumnEventArgs(GridColumn column) { Column = column; }
        public GridColumn Column { get; }
    }
    public delegate void ColumnEventHandler(object sender, ColumnEventArgs e);
    public class CustomDrawEventArgs : EventArgs
    {
        public CustomDrawEventArgs(Graphics g, Rectangle bounds, AppearanceObject appearance) { Graphics = g; Bounds = bounds; Appearance = appearance; Cache = new Utils.Drawing.GraphicsCache(g); }
        public Graphics Graphics { get; }
        public Utils.Drawing.GraphicsCache Cache { get; }
        public Rectangle Bounds { get; }
        public AppearanceObject Appearance { get; }
        public bool Handled { get; set; }
        /// <summary>
        /// DefaultDraw draws nothing in this stub; in XtraGrid it paints the element the default
        /// way, so a handler can call it and then draw over the result.
        /// </summary>
        public void DefaultDraw() { }
    }
    public class RowObjectCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowObjectCustomDrawEventArgs(Graphics g, Rectangle bounds, AppearanceObject appearance, int rowHandle) : base(g, bounds, appearance) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public object Info { get; set; }
        public Utils.Drawing.ObjectPainter Painter { get; } = new Utils.Drawing.ObjectPainter();
    }
    public delegate void RowObjectCustomDrawEventHandler(object sender, RowObjectCustomDrawEventArgs e);
    public class RowCellCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowCellCustomDrawEventArgs(Graphics g, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText) : base(g, bounds, appearance)
        { RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public string DisplayText { get; set; }
    }
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    /// <summary>A view with columns: binding, row handles, values and in-cell editing.</summary>
    public abstract class ColumnView : BaseView
    {
        protected ColumnView() { Columns = new GridColumnCollection(this); }
        public GridColumnCollection Columns { get; }
        internal int updating;
        internal IList list, source;
        public override void BeginUpdate() { updating++; }
        public override void EndUpdate() { if (updating > 0) updating--; if (updating == 0) SyncColumns(); }
        internal abstract void SyncColumns();
        internal abstract void Bind();
        internal Type FieldType(string field)
        {
            if (list is DataView dv && dv.Table.Columns.Contains(field)) return dv.Table.Columns[field].DataType;
            if (list is ITypedList tl) return tl.GetItemProperties(null).Find(field, true)?.PropertyType;
            if (list != null && list.Count > 0 && list[0] != null) return TypeDescriptor.GetProperties(list[0]).Find(field, true)?.PropertyType;
            return null;
        }
        public virtual void PopulateColumns()
        {
            BeginUpdate();
            Columns.Clear();
            PropertyDescriptorCollection props = null;
            if (list is ITypedList tl) props = tl.GetItemProperties(null);
            else if (list != null && list.Count > 0 && list[0] != null) props = TypeDescriptor.GetProperties(list[0]);
            else if (list != null)
            {
                var t = list.GetType().GetInterfaces().Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)).Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
                if (t != null) props = TypeDescriptor.GetProperties(t);
            }
            if (props != null) foreach (PropertyDescriptor p in props) if (p.PropertyType != typeof(byte[])) Columns.AddVisible(p.Name, p.DisplayName);
            EndUpdate();
        }
        /// <summary>
        /// The data source argument is ignored: columns come from the list the view is already
        /// bound to. XtraGrid's overload builds the columns from the data source it is given.
        /// </summary>
        public void PopulateColumns(object dataSource) { PopulateColumns(); }
        public GridColumn FocusedColumn { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    using DevExpress.XtraGrid.Views.Base;

    public enum NewItemRowPosition { None, Top, Bottom }
    public enum GroupDrawMode { Default, Standard, Office, Office2003 }
    public enum GridFindPanelLocation { Default, Panel, GroupPanel, Bottom }
    public enum GridBestFitMode { Default, Fast, Full }
    public enum DrawFocusRectStyle { None, RowFullFocus }
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum GridMenuType { User, Summary, Column, Group, Row }

    public class GridOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public DefaultBoolean AllowAddRows { get; set; }
        public bool AutoUpdateTotalSummary { get; set; } = true;
        public bool KeepGroupExpandedOnSorting { get; set; }
        public bool SmartVertScrollBar { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
        public Utils.EditorShowMode EditorShowMode { get; set; }
        public bool AutoSelectAllInEditor { get; set; } = true;
    }
    public class GridOptionsCustomization
    {
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public bool AllowSort { get; set; } = true;
    }
    public class GridOptionsDetail
    {
        public bool AllowZoomDetail { get; set; }
        public bool EnableDetailToolTip { get; set; }
        public bool EnableMasterViewMode { get; set; }
        public bool ShowDetailTabs { get; set; } = true;
        public bool SmartDetailExpand { get; set; }
    }
    public class GridOptionsFilter { public bool AllowColumnMRUFilterList { get; set; } = true; }
    public class GridOptionsFind
    {
        public bool AlwaysVisible { get; set; }
        public int FindDelay { get; set; }
        public string FindFilterColumns { get; set; } = "*";
        public FindMode FindMode { get; set; }
        public string FindNullPrompt { get; set; }
        public GridFindPanelLocation FindPanelLocation { get; set; }
        public bool ShowFindButton { get; set; } = true;
    }
    public class GridOptionsHint { public bool ShowCellHints { get; set; } public bool ShowColumnHeaderHints { get; set; } public bool ShowFooterHints { get; set; } }
    public class GridOptionsMenu { public bool EnableColumnMenu { get; set; } = true; public bool EnableFooterMenu { get; set; } = true; public bool EnableGroupPanelMenu { get; set; } = true; }
    public class GridOptionsNavigation { public bool AutoMoveRowFocus { get; set; } public bool EnterMoveNextColumn { get; set; } public bool UseOfficePageNavigation { get; set; } public bool UseTabKey { get; set; } = true; }
    public class GridOptionsPrint { public bool ExpandAllGroups { get; set; } public bool PrintFooter { get; set; } public bool PrintGroupFooter { get; set; } public bool PrintHorzLines { get; set; } public bool UsePrintStyles { get; set; } }
    public class GridOptionsSelection { public bool EnableAppearanceFocusedCell { get; set; } = true; public bool EnableAppearanceFocusedRow { get; set; } = true; public bool MultiSelect { get; set; } public bool UseIndicatorForSelection { get; set; } }
    public class GridOptionsView
    {
        public int BestFitMaxRowCount { get; set; } = -1;
        public GridBestFitMode BestFitMode { get; set; }
        public GroupDrawMode GroupDrawMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowDetailButtons { get; set; } = true;
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowGroupedColumns { get; set; }
        public DefaultBoolean ShowHorizontalLines { get; set; }
        public bool ShowIndicator { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public WaitAnimationOptions WaitAnimationOptions { get; set; }
    }
    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject HideSelectionRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
    }

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, AppearanceObject appearance) { RowHandle = rowHandle; Column = column; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);
    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    public class CustomRowCellEditEventArgs : EventArgs
    {
        public CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem repositoryItem) { RowHandle = rowHandle; Column = column; RepositoryItem = repositoryItem; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public RepositoryItem RepositoryItem { get; set; }
        public object CellValue { get; internal set; }
    }
    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);
    public class InitNewRowEventArgs : EventArgs
    {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);
    public class RowClickEventArgs : DXMouseEventArgs
    {
        public RowClickEventArgs(DXMouseEventArgs e, int rowHandle) : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public ViewInfo.GridHitInfo HitInfo { get; internal set; }
    }
    public delegate void RowClickEventHandler(object sender, RowClickEventArgs e);
    public class RowCellClickEventArgs : DXMouseEventArgs
    {
        public RowCellClickEventArgs(DXMouseEventArgs e, int rowHandle, GridColumn column) : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; internal set; }
    }
    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);
    public class PopupMenuShowingEventArgs : EventArgs
    {
        public PopupMenuShowingEventArgs(GridMenuType menuType, Utils.Menu.DXPopupMenu menu, ViewInfo.GridHitInfo hitInfo) { MenuType = menuType; Menu = menu; HitInfo = hitInfo; }
        public GridMenuType MenuType { get; }
        public Utils.Menu.DXPopupMenu Menu { get; }
        public ViewInfo.GridHitInfo HitInfo { get; }
        public bool Allow { get; set; } = true;
        public Point Point { get; set; }
    }
    public delegate void PopupMenuShowingEventHandler(object sender, PopupMenuShowingEventArgs e);

    /// <summary>The grid view: see the file comment of Grid.cs.</summary>
    public class GridView : ColumnView
    {
        int lastRow = GridControl.InvalidRowHandle;
        GridColumn lastColumn;
        BaseEdit editor; int editRow; GridColumn editColumn; bool closing, posting;
        /// <summary>The editor that the grid's last key down opened: its key press is typed into it.</summary>
        BaseEdit keyEditor;
        DataRowView pendingNew;
        /// <summary>A new item row: InitNewRow waits until its first editor opens, as the grid does.</summary>
        bool pendingInit;
        /// <summary>An existing row whose values were changed: it is posted when the focus leaves it.</summary>
        object changedRow;
        /// <summary>The row that ValidateRow is raised for: SetColumnError and ClearColumnErrors work on it, not on the focused row.</summary>
        int validatingRow = GridControl.InvalidRowHandle;
        int ErrorRowHandle => validatingRow != GridControl.InvalidRowHandle ? validatingRow : FocusedRowHandle;
        public GridView() { }
        public GridView(GridControl grid) { GridControl = grid; }
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public GridOptionsFind OptionsFind { get; } = new GridOptionsFind();
        public GridOptionsHint OptionsHint { get; } = new GridOptionsHint();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public BorderStyles BorderStyle { get; set; }
        public int RowHeight { get; set; } = -1;
        public bool ActiveFilterEnabled { get; set; } = true;
        public string FindFilterText { get; private set; } = "";
        /// <summary>The open column chooser (null while it is closed).</summary>
        public Form CustomizationForm { get; private set; }
        public string PaintStyleName { get; set; }
        // ----- groups: the rows with the same values in the grouped columns (GroupIndex) form a group, whose
        // handle counts down from -1 in the order the groups first come; its values show in a band above its first row.
        List<GridColumn> GroupedColumns => Columns.Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).ToList();
        List<List<int>> Groups()
        {
            var cols = GroupedColumns;
            var groups = new List<List<int>>();
            var byKey = new Dictionary<string, List<int>>();
            for (int r = 0; cols.Count > 0 && r < DataRowCount; r++)
            {
                var key = string.Join("\u0001", cols.Select(c => Convert.ToString(GetRowCellValue(r, c))));
                if (!byKey.TryGetValue(key, out var rows)) { byKey[key] = rows = new List<int>(); groups.Add(rows); }
                rows.Add(r);
            }
            return groups;
        }
        List<int> Group(int rowHandle) { var groups = Groups(); int i = -1 - rowHandle; return rowHandle < 0 && i < groups.Count ? groups[i] : null; }
        public int GroupCount => GroupedColumns.Count;
        public int GetParentRowHandle(int rowHandle) { int i = Groups().FindIndex(g => g.Contains(rowHandle)); return i < 0 ? GridControl.InvalidRowHandle : -1 - i; }
        public int GetChildRowHandle(int rowHandle, int childIndex) { var g = Group(rowHandle); return g != null && childIndex < g.Count ? g[childIndex] : GridControl.InvalidRowHandle; }
        public int GetChildRowCount(int rowHandle) => Group(rowHandle)?.Count ?? 0;
        /// <summary>
        /// This overload always gives null in this stub; in XtraGrid it gives the value of the
        /// group row's grouping column. The overload that takes a column does give a value here.
        /// </summary>
        public object GetGroupRowValue(int rowHandle) => null;
        public object GetGroupRowValue(int rowHandle, GridColumn column) { var g = Group(rowHandle); return g == null ? null : GetRowCellValue(g[0], column); }
        /// <summary>The group's text values (flags left out).</summary>
        public string GetGroupRowDisplayText(int rowHandle) => string.Join("  ", GroupedColumns.Select(c => Convert.ToString(GetGroupRowValue(rowHandle, c))).Where(t => t.Length > 0 && !bool.TryParse(t, out _)));
        const int GroupBand = 20;
        /// <summary>The first row of each group is taller; its upper band holds the group's values.</summary>
        void ShowGroups()
        {
            var g = GridControl;
            var firsts = new HashSet<int>(Groups().Select(rows => RowIndex(rows[0])));
            foreach (DataGridViewRow row in g.Rows)
            {
                bool first = firsts.Contains(row.Index);
                row.DefaultCellStyle.Padding = new System.Windows.Forms.Padding(0, first ? GroupBand : 0, 0, 0);
                row.Height = g.RowTemplate.Height + (first ? GroupBand : 0);
            }
        }
        void PaintGroup(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            int group = Groups().FindIndex(rows => RowIndex(rows[0]) == e.RowIndex);
            if (group < 0) return;
            var band = new Rectangle(e.RowBounds.X, e.RowBounds.Y, e.RowBounds.Width, GroupBand);
            e.Graphics.FillRectangle(SystemBrushes.Control, band);
            TextRenderer.DrawText(e.Graphics, GetGroupRowDisplayText(-1 - group), GridControl.Font, band, SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
        }
        public event EventHandler ColumnChanged;

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event RowClickEventHandler RowClick;
        public event RowCellClickEventHandler RowCellClick;
        public event EventHandler DoubleClick;
        public event EventHandler Click;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event EventHandler GotFocus;
        public event EventHandler LostFocus;
        public event RowCellStyleEventHandler RowCellStyle;
        public event RowStyleEventHandler RowStyle;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        public event CustomRowCellEditEventHandler CustomRowCellEditForEditing;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        /// <summary>
        /// CustomDrawCell and CustomDrawGroupRow are never raised by this class; XtraGrid raises
        /// them as it paints each cell and group row, so a handler can draw them itself. Group
        /// bands are painted by PaintGroup instead.
        /// </summary>
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event RowObjectCustomDrawEventHandler CustomDrawGroupRow;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event BaseContainerValidateEditorEventHandler ValidatingEditor;
        public event InvalidValueExceptionEventHandler InvalidValueException;
        public event ValidateRowEventHandler ValidateRow;
        public event InvalidRowExceptionEventHandler InvalidRowException;
        public event RowObjectEventHandler RowUpdated;
        public event InitNewRowEventHandler InitNewRow;
        public event Data.RowDeletingEventHandler RowDeleting;
        public event Data.RowDeletedEventHandler RowDeleted;
        public event Data.SelectionChangedEventHandler SelectionChanged;
        public event PopupMenuShowingEventHandler PopupMenuShowing;
        public event ColumnEventHandler ColumnWidthChanged;
        public event EventHandler ColumnPositionChanged;
        public event EventHandler ShowCustomizationForm;
        /// <summary>
        /// HideCustomizationForm is never raised here; when the column chooser closes, only
        /// CustomizationForm is reset to null. XtraGrid raises it when its customization form
        /// closes.
        /// </summary>
        public event EventHandler HideCustomizationForm;
        public event EventHandler DataSourceChanged;
        public event EventHandler Layout;

        // ----- binding and columns -----
        protected override void OnGridControlChanged()
        {
            var g = GridControl;
            if (g == null) return;
            g.CurrentCellChanged += (s, e) => OnCurrentCellChanged();
            g.CellMouseClick += OnCellMouseClick;
            g.CellMouseDown += (s, e) => { if (editor != null && !(e.RowIndex == RowIndex(editRow) && e.ColumnIndex == editColumn?.dgv?.Index)) CloseEditor(); };
            // Raised from the grid's MouseDoubleClick, which follows its DoubleClick: after that event Mono's grid hit-tests
            // through its window handle, which throws when a dialog the handler opened ended the program.
            g.MouseDoubleClick += (s, e) => DoubleClick?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e));
            g.Click += (s, e) => Click?.Invoke(this, e);
            g.KeyDown += (s, e) => { bool had = editor != null; KeyDown?.Invoke(this, e); keyEditor = had ? null : editor; };
            g.KeyUp += (s, e) => KeyUp?.Invoke(this, e);
            g.KeyPress += OnGridKeyPress;
            g.MouseDown += (s, e) => { MouseDown?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e)); if (e.Button == MouseButtons.Right) ShowMenu(e.Location); };
            g.MouseUp += (s, e) => MouseUp?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e));
            g.MouseMove += (s, e) => MouseMove?.Invoke(this, e);
            // Mono's grid hides a cell's error tooltip only when the mouse moves on inside that cell, and the tooltip stays
            // over every later window: it goes when the mouse is off the cells with an error, or its row or the grid goes.
            g.MouseMove += (s, e) => { var h = g.HitTest(e.X, e.Y); if (h.Type != DataGridViewHitTestType.Cell || g[h.ColumnIndex, h.RowIndex].ErrorText.Length == 0) HideErrorTip(); };
            g.MouseLeave += (s, e) => HideErrorTip();
            g.RowsRemoved += (s, e) => HideErrorTip();
            g.VisibleChanged += (s, e) => HideErrorTip();
            g.HandleDestroyed += (s, e) => HideErrorTip();
            g.GotFocus += (s, e) => GotFocus?.Invoke(this, e);
            g.LostFocus += (s, e) => LostFocus?.Invoke(this, e);
            g.CellFormatting += OnCellFormatting;
            g.DataBindingComplete += (s, e) => { if (GroupCount > 0) ShowGroups(); };
            g.RowPostPaint += (s, e) => { if (GroupCount > 0) PaintGroup(s, e); };
            g.SelectionChanged += (s, e) => SelectionChanged?.Invoke(this, new Data.SelectionChangedEventArgs(CollectionChangeAction.Refresh, FocusedRowHandle));
            g.ColumnWidthChanged += (s, e) => { var c = ColumnOf(e.Column); if (c != null) ColumnWidthChanged?.Invoke(this, new ColumnEventArgs(c)); };
            g.ColumnDisplayIndexChanged += (s, e) => { var c = ColumnOf(e.Column); if (updating == 0 && !syncing && c != null) ColumnPositionChanged?.Invoke(c, EventArgs.Empty); };
            g.Scroll += (s, e) => { CloseEditor(); Unscroll(); };
            g.DataError += (s, e) => e.ThrowException = false;
            // The empty area below the rows stands for the new item row: a click there adds a row,
            // focuses the cell of the column above the click and opens its editor, as a click on a
            // cell does.
            g.MouseClick += (s, e) =>
            {
                var hit = g.HitTest(e.X, e.Y);
                if (hit.Type != DataGridViewHitTestType.None || e.Button != MouseButtons.Left || !CanAddRows) return;
                g.Focus();
                var column = VisibleColumns.FirstOrDefault(c => c.dgv != null && c.OptionsColumn.AllowFocus && g.GetColumnDisplayRectangle(c.dgv.Index, false) is Rectangle r && r.Left <= e.X && e.X < r.Right);
                AddNewRow(column);
                if (FocusedRowHandle == GridControl.NewItemRowHandle && column != null && CanEdit(column)) ShowEditor();
            };
            Bind();
        }
        GridColumn ColumnOf(DataGridViewColumn c) => c == null ? null : Columns.FirstOrDefault(x => x.dgv == c);
        internal override void Bind()
        {
            var g = GridControl;
            if (g == null) return;
            CloseEditor();
            pendingNew = null;
            var src = g.DataSource;
            if (src is BindingSource bs) list = bs; else list = DevExpress.XtraEditors.DX.ToList(src);
            source = list;
            if (Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns && list != null) PopulateColumns();
            g.AutoGenerateColumns = false;
            // The real grid rebinds even to the same list (rows added to it show); DataGridView ignores an unchanged source.
            ((DataGridView)g).DataSource = null;
            ((DataGridView)g).DataSource = list;
            SyncColumns();
            if (FindFilterText.Length > 0) ApplyFindFilter(FindFilterText);
            lastRow = FocusedRowHandle;
            DataSourceChanged?.Invoke(this, EventArgs.Empty);
        }
        bool syncing;
        internal override void SyncColumns()
        {
            var g = GridControl;
            if (g == null || updating > 0 || syncing) return;
            syncing = true;
            try
            {
                foreach (var c in Columns.Where(c => c.dgv != null && !g.Columns.Contains(c.dgv))) c.dgv = null;
                foreach (DataGridViewColumn dc in g.Columns.Cast<DataGridViewColumn>().ToList()) if (!Columns.Any(c => c.dgv == dc)) g.Columns.Remove(dc);
                foreach (var c in Columns)
                {
                    var type = FieldType(c.FieldName);
                    bool check = (type == typeof(bool) || c.ColumnEdit is RepositoryItemCheckEdit) && !(c.ColumnEdit is RepositoryItemLookUpEditBase);
                    if (c.dgv == null || (c.dgv is DataGridViewCheckBoxColumn) != check)
                    {
                        if (c.dgv != null) g.Columns.Remove(c.dgv);
                        c.dgv = check ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                        c.dgv.SortMode = DataGridViewColumnSortMode.Automatic;
                        g.Columns.Add(c.dgv);
                    }
                    bool bound = c.UnboundType == Data.UnboundColumnType.Bound && type != null;
                    c.dgv.DataPropertyName = bound ? c.FieldName : "";
                    c.dgv.Name = c.FieldName;
                    c.dgv.HeaderText = c.OptionsColumn.ShowCaption ? c.Caption : "";
                    // A column whose minimum and maximum widths meet keeps that width (a button column).
                    if (c.MaxWidth > 0 && c.MaxWidth <= c.MinWidth) { c.dgv.AutoSizeMode = DataGridViewAutoSizeColumnMode.None; c.dgv.Resizable = DataGridViewTriState.False; c.dgv.MinimumWidth = Math.Max(2, c.MaxWidth); c.dgv.Width = c.MaxWidth; }
                    c.dgv.Visible = c.Visible;
                    c.dgv.ReadOnly = true;
                    c.dgv.ToolTipText = c.ToolTip ?? "";
                    if (!c.AppearanceCell.BackColor.IsEmpty) c.dgv.DefaultCellStyle.BackColor = c.AppearanceCell.BackColor;
                    if (!c.AppearanceCell.ForeColor.IsEmpty) c.dgv.DefaultCellStyle.ForeColor = c.AppearanceCell.ForeColor;
                    if (c.AppearanceCell.Font != null) c.dgv.DefaultCellStyle.Font = c.AppearanceCell.Font;
                    if (c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Far) c.dgv.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                    else if (c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Center) c.dgv.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
                    else if (type != null && !(c.ColumnEdit is RepositoryItemLookUpEditBase) && (type == typeof(decimal) || type == typeof(double) || type == typeof(int) || type == typeof(float) || type == typeof(long))) c.dgv.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                }
                // Columns fixed to the left come first, those fixed to the right last, hidden ones after them. Mono's grid
                // sorts its columns by DisplayIndex and a tie by Index, so each column in turn is put past the last one.
                var order = Columns.Where(c => c.Visible).OrderBy(c => c.Fixed == FixedStyle.Left ? 0 : c.Fixed == FixedStyle.Right ? 2 : 1).ThenBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex).ThenBy(c => Columns.IndexOf(c)).Select(c => c.dgv).ToList();
                if (!order.SequenceEqual(g.Columns.Cast<DataGridViewColumn>().OrderBy(d => d.DisplayIndex).Take(order.Count)))
                    foreach (var d in order.Concat(g.Columns.Cast<DataGridViewColumn>().Where(d => !d.Visible)).ToList()) d.DisplayIndex = g.Columns.Count;
                g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
                ShowFindPanel(g);
                g.MultiSelect = OptionsSelection.MultiSelect;
                g.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
                // Columns fitted to the width scroll no sideways (Mono's fill can leave a pixel over).
                g.ScrollBars = OptionsView.ColumnAutoWidth ? ScrollBars.Vertical : ScrollBars.Both;
                if (!Appearance.FocusedRow.BackColor.IsEmpty) g.DefaultCellStyle.SelectionBackColor = Appearance.FocusedRow.BackColor;
                if (!Appearance.FocusedRow.ForeColor.IsEmpty) g.DefaultCellStyle.SelectionForeColor = Appearance.FocusedRow.ForeColor;
                if (!Appearance.Row.BackColor.IsEmpty) g.DefaultCellStyle.BackColor = Appearance.Row.BackColor;
                if (!Appearance.Row.ForeColor.IsEmpty) g.DefaultCellStyle.ForeColor = Appearance.Row.ForeColor;
                if (Appearance.Row.Font != null) g.DefaultCellStyle.Font = Appearance.Row.Font;
                if (!Appearance.Empty.BackColor.IsEmpty) g.BackgroundColor = Appearance.Empty.BackColor;
                if (RowHeight > 0) g.RowTemplate.Height = RowHeight;
            }
            finally { syncing = false; }
        }
        /// <summary>The find box (OptionsFind.AlwaysVisible) sits in the upper part of a taller header band.</summary>
        void ShowFindPanel(GridControl g)
        {
            var find = g.Controls.OfType<XtraGrid.Controls.FindControl>().FirstOrDefault();
            if (!OptionsFind.AlwaysVisible) { if (find != null) { g.Controls.Remove(find); find.Dispose(); } return; }
            if (find == null)
            {
                find = new XtraGrid.Controls.FindControl(this, OptionsFind.FindDelay);
                g.Controls.Add(find);
                g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
                g.ColumnHeadersHeight = 2 * find.Height + 16; // header text stays visible below the box even where alignment is not honoured
                g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomLeft;
                g.ColumnHeadersDefaultCellStyle.Padding = new System.Windows.Forms.Padding(0, find.Height, 0, 0);
            }
            find.Bounds = new Rectangle(0, 0, g.ClientSize.Width, find.Height);
            find.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
        }
        bool CanAddRows => OptionsView.NewItemRowPosition != NewItemRowPosition.None && OptionsBehavior.AllowAddRows != DefaultBoolean.False && OptionsBehavior.Editable && (list as IBindingList)?.AllowNew == true;

        // ----- rows -----
        int RowIndex(int handle)
        {
            if (handle == GridControl.NewItemRowHandle) return pendingNew != null && list != null ? list.IndexOf(pendingNew) : -1;
            return handle;
        }
        int HandleOf(int rowIndex)
        {
            if (rowIndex < 0) return GridControl.InvalidRowHandle;
            if (pendingNew != null && list != null && rowIndex < list.Count && ReferenceEquals(list[rowIndex], pendingNew)) return GridControl.NewItemRowHandle;
            return rowIndex;
        }
        /// <summary>The rows shown, the new item row among them when the grid shows one (as XtraGrid counts); DataRowCount counts the data rows.</summary>
        public int RowCount => DataRowCount + (CanAddRows ? 1 : 0);
        public int DataRowCount => list == null ? 0 : list.Count - (pendingNew != null ? 1 : 0);
        public bool IsValidRowHandle(int rowHandle) => rowHandle == GridControl.NewItemRowHandle ? pendingNew != null : rowHandle >= 0 && rowHandle < DataRowCount || IsGroupRow(rowHandle);
        public bool IsGroupRow(int rowHandle) => Group(rowHandle) != null;
        public int GetDataSourceRowIndex(int rowHandle) => RowIndex(rowHandle);
        public object GetRow(int rowHandle)
        {
            int i = RowIndex(rowHandle);
            return list != null && i >= 0 && i < list.Count ? list[i] : null;
        }
        public object GetFocusedRow() => GetRow(FocusedRowHandle);
        public int FocusedRowHandle
        {
            get
            {
                var g = GridControl;
                if (g == null || g.CurrentCell == null) return GridControl.InvalidRowHandle;
                return HandleOf(g.CurrentCell.RowIndex);
            }
            set
            {
                var g = GridControl;
                if (g == null) return;
                int i = RowIndex(value);
                if (i < 0 || i >= g.Rows.Count) return;
                var focus = nextColumn ?? FocusedColumn; nextColumn = null;
                var col = (focus?.dgv != null && focus.dgv.Visible) ? focus.dgv.Index : FirstVisibleColumnIndex();
                if (col < 0) return;
                try { g.CurrentCell = g.Rows[i].Cells[col]; } catch (InvalidOperationException) { }
                Unscroll();
                if (!OptionsSelection.MultiSelect) { g.ClearSelection(); g.Rows[i].Selected = true; }
            }
        }
        /// <summary>Columns fitted to the width scroll no sideways (Mono's fill may leave a pixel over, and a focused cell scrolls into view).</summary>
        void Unscroll()
        {
            var g = GridControl;
            int first = FirstVisibleColumnIndex();
            if (!OptionsView.ColumnAutoWidth || first < 0) return;
            if (g.FirstDisplayedScrollingColumnIndex != first) g.FirstDisplayedScrollingColumnIndex = first;
            if (g.HorizontalScrollingOffset != 0) g.HorizontalScrollingOffset = 0;
            // Mono's grid draws from a first column of its own, which a cell focused past the right edge moves on.
            if (MonoFirstColumn?.GetValue(g) is int i && i != 0) { MonoFirstColumn.SetValue(g, 0); g.Invalidate(); }
        }
        static readonly System.Reflection.FieldInfo MonoFirstColumn = typeof(DataGridView).GetField("first_col_index", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
        /// <summary>The column that the next row focus goes to (a click below the rows).</summary>
        GridColumn nextColumn;
        int FirstVisibleColumnIndex() => GridControl.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).Select(c => c.Index).DefaultIfEmpty(-1).First();
        public new GridColumn FocusedColumn
        {
            get { var g = GridControl; return g?.CurrentCell != null ? ColumnOf(g.Columns[g.CurrentCell.ColumnIndex]) ?? base.FocusedColumn : base.FocusedColumn; }
            set
            {
                // A column that takes no focus is not focused; the open editor closes first (its value
                // is posted while its own column is still the focused one), and stays open if it is invalid.
                if (value != null && !value.OptionsColumn.AllowFocus) return;
                if (editor != null && editColumn != value && !CloseEditor()) return;
                base.FocusedColumn = value;
                var g = GridControl;
                if (g == null || value?.dgv == null || !value.dgv.Visible || g.CurrentCell == null) return;
                try { g.CurrentCell = g.Rows[g.CurrentCell.RowIndex].Cells[value.dgv.Index]; } catch (InvalidOperationException) { }
                Unscroll();
            }
        }
        void OnCurrentCellChanged()
        {
            var g = GridControl;
            if (g.CurrentCell != null) base.FocusedColumn = ColumnOf(g.Columns[g.CurrentCell.ColumnIndex]);
            int row = FocusedRowHandle;
            if (row != lastRow)
            {
                int prev = lastRow; lastRow = row;
                // Leaving the new row ends it once the grid has ended the click or key that moved on (the
                // binding has ended its edit by then).
                if (prev == GridControl.NewItemRowHandle && pendingNew != null)
                    GridControl.BeginInvoke(new MethodInvoker(() =>
                    {
                        if (pendingNew == null) return;
                        EndNewRow();
                        if (pendingNew == null) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, FocusedRowHandle));
                    }));
                else FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, FocusedRowHandle));
            }
            var col = FocusedColumn;
            if (col != lastColumn) { var prev = lastColumn; lastColumn = col; FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, col)); }
        }
        public void MoveFirst() { FocusedRowHandle = 0; }
        public void MoveNext() { if (FocusedRowHandle >= 0) FocusedRowHandle = FocusedRowHandle + 1; }
        /// <summary>
        /// Only repaints the grid control; in XtraGrid RefreshData reloads the rows from the data
        /// source, so changes made to the data source show.
        /// </summary>
        public override void RefreshData() { GridControl?.Refresh(); }
        public void RefreshRow(int rowHandle) { int i = RowIndex(rowHandle); if (GridControl != null && i >= 0 && i < GridControl.Rows.Count) GridControl.InvalidateRow(i); }
        public void InvalidateRow(int rowHandle) { RefreshRow(rowHandle); }
        public void BestFitColumns() { GridControl?.AutoResizeColumns(); }
        public void BestFitColumns(bool all) { BestFitColumns(); }
        /// <summary>
        /// Both do nothing in this stub, because groups are drawn as bands above their first rows
        /// and are never collapsed; XtraGrid expands or collapses its group rows.
        /// </summary>
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        /// <summary>
        /// Keeps the rows in which one of the find columns (OptionsFind.FindFilterColumns, "*" for
        /// all shown columns) contains the text, ignoring case.
        /// </summary>
        public void ApplyFindFilter(string text)
        {
            FindFilterText = text ?? "";
            var find = GridControl?.Controls.OfType<XtraGrid.Controls.FindControl>().FirstOrDefault();
            if (find != null && find.FindEdit.Text != FindFilterText) find.SetText(FindFilterText);
            var names = OptionsFind.FindFilterColumns == "*" || string.IsNullOrEmpty(OptionsFind.FindFilterColumns)
                ? Columns.Where(c => c.Visible).Select(c => c.FieldName).ToList()
                : OptionsFind.FindFilterColumns.Split(';').Select(n => n.Trim()).ToList();
            if (source is DataView dv)
            {
                var parts = new List<string>();
                if (FindFilterText.Length > 0)
                    foreach (var n in names.Where(n => dv.Table.Columns.Contains(n)))
                        parts.Add("CONVERT([" + n.Replace("]", "\\]") + "], 'System.String') LIKE '%" + FindFilterText.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") + "%'");
                try { dv.RowFilter = string.Join(" OR ", parts); } catch (Exception) { }
                return;
            }
            if (source == null || GridControl == null) return;
            IList shown = source;
            if (FindFilterText.Length > 0)
            {
                var type = ListBindingHelper.GetListItemType(source) ?? typeof(object);
                shown = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(type));
                foreach (var row in source)
                    if (names.Any(n => Convert.ToString(DevExpress.XtraEditors.DX.GetValue(row, n) ?? "").IndexOf(FindFilterText, StringComparison.CurrentCultureIgnoreCase) >= 0)) shown.Add(row);
            }
            list = shown;
            ((DataGridView)GridControl).DataSource = list;
            lastRow = FocusedRowHandle;
        }
        public List<GridColumn> VisibleColumns => Columns.Where(c => c.Visible).OrderBy(c => c.dgv?.DisplayIndex ?? c.VisibleIndex).ToList();

        // ----- selection -----
        public int SelectedRowsCount => GetSelectedRows().Length;
        public int[] GetSelectedRows()
        {
            var g = GridControl;
            if (g == null) return new int[0];
            var rows = g.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).Concat(g.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex)).Distinct().OrderBy(i => i).Select(HandleOf).ToArray();
            if (rows.Length == 0 && g.CurrentCell != null) rows = new[] { HandleOf(g.CurrentCell.RowIndex) };
            return rows;
        }
        public void SelectRow(int rowHandle) { int i = RowIndex(rowHandle); if (GridControl != null && i >= 0 && i < GridControl.Rows.Count) GridControl.Rows[i].Selected = true; }
        public void UnselectRow(int rowHandle) { int i = RowIndex(rowHandle); if (GridControl != null && i >= 0 && i < GridControl.Rows.Count) GridControl.Rows[i].Selected = false; }
        public void ClearSelection() { GridControl?.ClearSelection(); }
        public void SelectAll() { GridControl?.SelectAll(); }

        // ----- values -----
        public object GetRowCellValue(int rowHandle, string fieldName) => GetRowCellValue(rowHandle, Columns[fieldName], fieldName);
        public object GetRowCellValue(int rowHandle, GridColumn column) => column == null ? null : GetRowCellValue(rowHandle, column, column.FieldName);
        object GetRowCellValue(int rowHandle, GridColumn column, string fieldName)
        {
            var row = GetRow(rowHandle);
            if (row == null) return null;
            if (column != null && column.UnboundType != Data.UnboundColumnType.Bound)
            {
                var e = new CustomColumnDataEventArgs(column, RowIndex(rowHandle), row, null, true);
                CustomUnboundColumnData?.Invoke(this, e);
                return e.Value;
            }
            return DevExpress.XtraEditors.DX.GetValue(row, fieldName);
        }
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(FocusedRowHandle, fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(FocusedRowHandle, column);
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) => list != null && listSourceRowIndex >= 0 && listSourceRowIndex < list.Count ? DevExpress.XtraEditors.DX.GetValue(list[listSourceRowIndex], fieldName) : null;
        public object GetListSourceRowCellValue(int listSourceRowIndex, GridColumn column) => GetListSourceRowCellValue(listSourceRowIndex, column?.FieldName);
        public string GetRowCellDisplayText(int rowHandle, string fieldName) => GetRowCellDisplayText(rowHandle, Columns[fieldName]);
        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            if (column == null) return "";
            var v = GetRowCellValue(rowHandle, column);
            return DisplayText(RowIndex(rowHandle), column, v);
        }
        public void SetRowCellValue(int rowHandle, string fieldName, object value) { SetRowCellValue(rowHandle, Columns[fieldName], value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }
        public void SetFocusedRowCellValue(GridColumn column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }
        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (column == null) return;
            if (rowHandle == GridControl.NewItemRowHandle && pendingNew == null) { AddNewRow(); if (pendingNew == null) return; }
            var row = GetRow(rowHandle);
            if (row == null) return;
            // CellValueChanging is raised here just before SetRowCellValue writes a value, with
            // the new value; XtraGrid raises it while the user changes a value in an in-place
            // editor, not for SetRowCellValue.
            CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
            if (column.UnboundType != Data.UnboundColumnType.Bound)
                CustomUnboundColumnData?.Invoke(this, new CustomColumnDataEventArgs(column, RowIndex(rowHandle), row, value, false));
            else if (row is DataRowView drv)
            {
                if (!drv.Row.Table.Columns.Contains(column.FieldName)) return;
                var dc = drv.Row.Table.Columns[column.FieldName];
                drv[column.FieldName] = ConvertTo(value, dc.DataType) ?? DBNull.Value;
            }
            else
            {
                var p = TypeDescriptor.GetProperties(row).Find(column.FieldName, true);
                if (p == null || p.IsReadOnly) return;
                p.SetValue(row, ConvertTo(value, Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType));
            }
            if (rowHandle >= 0) changedRow = row;
            RefreshRow(rowHandle);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
        }
        static object ConvertTo(object value, Type type)
        {
            if (value == null || value == DBNull.Value) return null;
            if (type == null || type.IsInstanceOfType(value) || type == typeof(object)) return value;
            if (value is string s)
            {
                if (s.Length == 0) return null;
                if (type == typeof(Guid)) return new Guid(s);
            }
            return Convert.ChangeType(value, type, System.Globalization.CultureInfo.CurrentCulture);
        }

        // ----- adding and deleting rows -----
        /// <summary>Adds a pending row at the end of the list and focuses it (the new item row).</summary>
        public void AddNewRow() { AddNewRow(null); }
        void AddNewRow(GridColumn column)
        {
            nextColumn = column;
            if (pendingNew != null) { FocusedRowHandle = GridControl.NewItemRowHandle; nextColumn = null; return; }
            if (!(list is IBindingList bl) || !bl.AllowNew) { nextColumn = null; return; }
            CloseEditor();
            var item = bl.AddNew();
            pendingNew = item as DataRowView;
            if (pendingNew == null) { FocusedRowHandle = list.IndexOf(item); InitNewRow?.Invoke(this, new InitNewRowEventArgs(FocusedRowHandle)); return; }
            FocusedRowHandle = GridControl.NewItemRowHandle;
            nextColumn = null;
            lastRow = GridControl.NewItemRowHandle;
            pendingInit = true;
        }
        /// <summary>Commits the pending new row, or drops it when nothing was typed into it (the real grid adds no such row).</summary>
        void EndNewRow()
        {
            if (!pendingInit) { CommitNewRow(); return; }
            CancelUpdateCurrentRow();
        }
        void CommitNewRow()
        {
            var row = pendingNew;
            // Once the click that moved on has ended the row's edit, Mono's grid shows it twice: the mark goes on the row the list holds.
            ResetRows();
            var e = new ValidateRowEventArgs(GridControl.NewItemRowHandle, row);
            RaiseValidateRow(e);
            if (!e.Valid)
            {
                var ie = new InvalidRowExceptionEventArgs(GridControl.NewItemRowHandle, row, e.ErrorText);
                InvalidRowException?.Invoke(this, ie);
                if (ie.ExceptionMode == ExceptionMode.DisplayError) MessageBox.Show(GridControl, (ie.ErrorText ?? "") + XtraGrid.Localization.GridLocalizer.Active.GetLocalizedString(XtraGrid.Localization.GridStringId.ColumnViewExceptionMessage), ie.WindowCaption);
                if (ie.ExceptionMode == ExceptionMode.NoAction || ie.ExceptionMode == ExceptionMode.DisplayError) { FocusedRowHandle = GridControl.NewItemRowHandle; lastRow = GridControl.NewItemRowHandle; return; }
                CancelUpdateCurrentRow();
                return;
            }
            pendingNew = null;
            row.EndEdit();
            ResetRows();
            int handle = list.IndexOf(row);
            RowUpdated?.Invoke(this, new RowObjectEventArgs(handle, row));
        }
        public bool UpdateCurrentRow()
        {
            if (!CloseEditor()) return false;
            if (pendingNew != null) { EndNewRow(); return pendingNew == null; }
            var row = GetFocusedRow();
            return row == null || PostRow(FocusedRowHandle, row);
        }
        /// <summary>Before the focus leaves a row: its editor closes, and the row is posted if it was changed; a refused row keeps the focus.</summary>
        internal bool LeaveRow()
        {
            CloseEditor();
            int handle = FocusedRowHandle;
            if (changedRow == null || GetFocusedRow() != changedRow || PostRow(handle, changedRow)) return true;
            // Mono's grid still selects the row clicked.
            GridControl.BeginInvoke(new MethodInvoker(() => FocusedRowHandle = handle));
            return false;
        }
        /// <summary>Validates an existing row, ends its edit and raises RowUpdated.</summary>
        bool PostRow(int handle, object row)
        {
            var e = new ValidateRowEventArgs(handle, row);
            RaiseValidateRow(e);
            // The event's ExceptionMode and ErrorText are not used here: the row stays unposted
            // and no message is shown. XtraGrid shows an error message by default (DisplayError)
            // when an existing row fails validation, as CommitNewRow does here for a new row.
            if (!e.Valid) { InvalidRowException?.Invoke(this, new InvalidRowExceptionEventArgs(handle, row, e.ErrorText)); return false; }
            changedRow = null;
            (row as DataRowView)?.EndEdit();
            RowUpdated?.Invoke(this, new RowObjectEventArgs(handle, row));
            return true;
        }
        void RaiseValidateRow(ValidateRowEventArgs e)
        {
            validatingRow = e.RowHandle;
            try { ValidateRow?.Invoke(this, e); }
            finally { validatingRow = GridControl.InvalidRowHandle; }
        }
        public void CancelUpdateCurrentRow()
        {
            HideEditor();
            if (pendingNew != null) { var p = pendingNew; pendingNew = null; p.CancelEdit(); if (p.Row.RowState == DataRowState.Added) p.Row.Table.Rows.Remove(p.Row); ResetRows(); lastRow = FocusedRowHandle; }
        }
        /// <summary>Binds the grid to the list again, keeping the focused row and column (Mono's grid can keep a stale row after a pending row is ended).</summary>
        void ResetRows()
        {
            var g = GridControl;
            if (g == null || list == null || g.Rows.Count == list.Count) return;
            int row = g.CurrentCell?.RowIndex ?? -1;
            int lr = lastRow;
            var column = FocusedColumn;
            // Mono's binding of the same list would keep its position on a row that is gone.
            g.BindingContext = new BindingContext();
            ((DataGridView)g).DataSource = null;
            ((DataGridView)g).DataSource = list;
            if (row >= 0 && row < g.Rows.Count) { nextColumn = column; FocusedRowHandle = HandleOf(row); }
            lastRow = lr;
        }
        public void DeleteRow(int rowHandle)
        {
            var row = GetRow(rowHandle);
            if (row == null) return;
            if (rowHandle == GridControl.NewItemRowHandle) { CancelUpdateCurrentRow(); return; }
            var e = new Data.RowDeletingEventArgs(rowHandle, row);
            RowDeleting?.Invoke(this, e);
            if (e.Cancel) return;
            CloseEditor();
            // The find box shows a filtered copy of the list: the row leaves the data source too.
            if (row is DataRowView drv) drv.Delete(); else { list.Remove(row); if (source != list) source.Remove(row); }
            ResetRows();
            RowDeleted?.Invoke(this, new Data.RowDeletedEventArgs(rowHandle, row));
        }
        public void DeleteSelectedRows() { foreach (var h in GetSelectedRows().OrderByDescending(h => h)) DeleteRow(h); }

        // ----- errors -----
        public void SetColumnError(GridColumn column, string errorText) { SetColumnError(column, errorText, ErrorType.Default); }
        /// <summary>
        /// The errorType argument is ignored, so every error gets the grid's one error mark; in
        /// XtraGrid the type chooses the icon shown in the cell, such as a warning or an
        /// information icon.
        /// </summary>
        public void SetColumnError(GridColumn column, string errorText, ErrorType errorType)
        {
            int handle = ErrorRowHandle;
            int i = RowIndex(handle);
            var g = GridControl;
            if (g == null || i < 0 || i >= g.Rows.Count) return;
            if (column?.dgv != null) g.Rows[i].Cells[column.dgv.Index].ErrorText = errorText ?? "";
            else g.Rows[i].ErrorText = errorText ?? "";
            if (editor != null && editRow == handle && editColumn == column) editor.ErrorText = errorText;
        }
        static readonly System.Reflection.FieldInfo monoErrorTipCell = typeof(DataGridView).GetField("tooltip_currently_showing", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
        static readonly System.Reflection.MethodInfo monoLeftErrorIcon = typeof(DataGridView).GetMethod("MouseLeftErrorIcon", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
        /// <summary>Hides Mono's error tooltip of the grid, as its own "mouse left the error icon" does.</summary>
        void HideErrorTip()
        {
            var g = GridControl;
            if (g != null && monoErrorTipCell?.GetValue(g) != null) monoLeftErrorIcon?.Invoke(g, new object[] { null });
        }
        /// <summary>Clears the errors of the row being validated, else of the focused row (another row keeps its mark).</summary>
        public void ClearColumnErrors()
        {
            var g = GridControl;
            int i = RowIndex(ErrorRowHandle);
            if (g == null || i < 0 || i >= g.Rows.Count) return;
            var r = g.Rows[i];
            r.ErrorText = ""; foreach (DataGridViewCell c in r.Cells) c.ErrorText = "";
        }
        public bool HasColumnErrors { get { var g = GridControl; return g != null && g.Rows.Cast<DataGridViewRow>().Any(r => r.Cells.Cast<DataGridViewCell>().Any(c => c.ErrorText.Length > 0)); } }

        // ----- display -----
        string DisplayText(int rowIndex, GridColumn column, object value)
        {
            string text;
            var ri = column.ColumnEdit;
            if (ri is RepositoryItemLookUpEditBase) text = ri.GetDisplayText(value);
            else if (column.DisplayFormat.FormatType != FormatType.None) text = column.DisplayFormat.GetDisplayText(value);
            else if (value is DateTime d) text = d.TimeOfDay.Ticks == 0 ? d.ToShortDateString() : d.ToString();
            else text = value == null || value == DBNull.Value ? "" : Convert.ToString(value);
            var e = new CustomColumnDisplayTextEventArgs(rowIndex, column, value, text);
            CustomColumnDisplayText?.Invoke(this, e);
            return e.DisplayText;
        }
        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var g = GridControl;
            var column = ColumnOf(g.Columns[e.ColumnIndex]);
            if (column == null) return;
            int handle = HandleOf(e.RowIndex);
            if (!(g.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn))
            {
                var value = GetRowCellValue(handle, column);
                e.Value = DisplayText(e.RowIndex, column, value);
                e.FormattingApplied = true;
            }
            else if (column.UnboundType != Data.UnboundColumnType.Bound) { e.Value = GetRowCellValue(handle, column) is bool b && b; e.FormattingApplied = true; }
            if (RowStyle == null && RowCellStyle == null) return;
            var app = new AppearanceObject();
            RowStyle?.Invoke(this, new RowStyleEventArgs(handle, app));
            RowCellStyle?.Invoke(this, new RowCellStyleEventArgs(handle, column, app));
            if (!app.BackColor.IsEmpty) e.CellStyle.BackColor = Color.FromArgb(255, app.BackColor);
            if (!app.ForeColor.IsEmpty) e.CellStyle.ForeColor = Color.FromArgb(255, app.ForeColor);
            if (app.Font != null) e.CellStyle.Font = app.Font;
        }

        // ----- hit testing and menus -----
        public ViewInfo.GridHitInfo CalcHitInfo(Point pt)
        {
            var info = new ViewInfo.GridHitInfo { HitPoint = pt, RowHandle = GridControl.InvalidRowHandle };
            var g = GridControl;
            if (g == null) return info;
            var h = g.HitTest(pt.X, pt.Y);
            if (h.ColumnIndex >= 0) info.Column = ColumnOf(g.Columns[h.ColumnIndex]);
            if (h.Type == DataGridViewHitTestType.Cell) { info.RowHandle = HandleOf(h.RowIndex); info.HitTest = ViewInfo.GridHitTest.RowCell; }
            else if (h.Type == DataGridViewHitTestType.ColumnHeader) info.HitTest = ViewInfo.GridHitTest.Column;
            else if (h.Type == DataGridViewHitTestType.RowHeader) { info.RowHandle = HandleOf(h.RowIndex); info.HitTest = ViewInfo.GridHitTest.RowIndicator; }
            else info.HitTest = ViewInfo.GridHitTest.EmptyRow;
            return info;
        }
        public ViewInfo.GridHitInfo CalcHitInfo(int x, int y) => CalcHitInfo(new Point(x, y));
        void ShowMenu(Point p)
        {
            if (PopupMenuShowing == null) return;
            var hit = CalcHitInfo(p);
            var type = hit.HitTest == ViewInfo.GridHitTest.Column ? GridMenuType.Column : hit.InRow ? GridMenuType.Row : GridMenuType.User;
            var menu = new Utils.Menu.DXPopupMenu();
            // XtraGrid's column menu, captions from the (program's) localizer, tagged with their ids.
            Utils.Menu.DXMenuItem Item(Localization.GridStringId id, Action click) => new Utils.Menu.DXMenuItem(Localization.GridLocalizer.Active.GetLocalizedString(id), (s, a) => click()) { Tag = id };
            if (type == GridMenuType.Column) menu.Items.AddRange(new[] { Item(Localization.GridStringId.MenuColumnHideColumn, () => SetColumnVisible(hit.Column, false)), Item(Localization.GridStringId.MenuColumnColumnCustomization, ShowCustomization) });
            var e = new PopupMenuShowingEventArgs(type, menu, hit) { Point = p };
            PopupMenuShowing(this, e);
            if (e.Allow && menu.Items.Count > 0) menu.ShowPopup(GridControl, p);
        }
        /// <summary>The user hides or shows a column: XtraGrid raises ColumnPositionChanged, the column the sender, as its VisibleIndex changes.</summary>
        internal void SetColumnVisible(GridColumn column, bool visible) { column.Visible = visible; ColumnPositionChanged?.Invoke(column, EventArgs.Empty); }
        void ShowCustomization()
        {
            if (CustomizationForm != null) { CustomizationForm.Activate(); return; }
            CustomizationForm = new Customization.CustomizationForm(this);
            CustomizationForm.FormClosed += (s, e) => CustomizationForm = null;
            CustomizationForm.Show(GridControl.FindForm());
            ShowCustomizationForm?.Invoke(this, EventArgs.Empty);
        }

        // ----- in-cell editing -----
        public BaseEdit ActiveEditor => editor;
        public override bool IsEditing => editor != null;
        public bool IsEditorFocused => editor != null && editor.Focused;
        public object EditingValue { get { return editor?.EditValue; } set { if (editor != null) editor.EditValue = value; } }
        bool CanEdit(GridColumn col) => col != null && OptionsBehavior.Editable && !OptionsBehavior.ReadOnly && !col.ReadOnly && col.OptionsColumn.AllowFocus;
        RepositoryItem EditorFor(int handle, GridColumn col)
        {
            var ri = col.ColumnEdit;
            if (ri == null)
            {
                var t = FieldType(col.FieldName);
                ri = t == typeof(bool) ? new RepositoryItemCheckEdit() : t == typeof(DateTime) ? (RepositoryItem)new RepositoryItemDateEdit() : new RepositoryItemTextEdit();
            }
            var e = new CustomRowCellEditEventArgs(handle, col, ri) { CellValue = GetRowCellValue(handle, col) };
            CustomRowCellEdit?.Invoke(this, e);
            CustomRowCellEditForEditing?.Invoke(this, e);
            return e.RepositoryItem ?? ri;
        }
        public void ShowEditor()
        {
            var g = GridControl;
            if (editor != null || g == null || g.CurrentCell == null) return;
            var col = FocusedColumn; int handle = FocusedRowHandle;
            if (!CanEdit(col) || !IsValidRowHandle(handle) || col.dgv == null) return;
            var c = new CancelEventArgs();
            ShowingEditor?.Invoke(this, c);
            if (c.Cancel) return;
            var ri = EditorFor(handle, col);
            // For a check column this stub opens no editor: the value is flipped and written at
            // once, so ActiveEditor stays null. In XtraGrid a CheckEdit is opened in the cell.
            if (ri is RepositoryItemCheckEdit && !(ri is RepositoryItemToggleSwitch))
            {
                var v = GetRowCellValue(handle, col);
                SetRowCellValue(handle, col, !(v is bool b && b));
                return;
            }
            var ed = ri.CreateEditor();
            var rect = g.GetCellDisplayRectangle(col.dgv.Index, RowIndex(handle), false);
            ed.Bounds = rect;
            ed.SetInitialValue(GetRowCellValue(handle, col));
            editor = ed; editRow = handle; editColumn = col;
            g.Controls.Add(ed);
            ed.KeyDown += OnEditorKeyDown;
            ed.Leave += (s, e) => { if (!closing && editor == ed) CloseEditor(); };
            ed.Focus();
            if (ed is TextEdit te && OptionsBehavior.AutoSelectAllInEditor) te.SelectAll();
            ShownEditor?.Invoke(this, EventArgs.Empty);
            if (handle == GridControl.NewItemRowHandle && pendingInit) { pendingInit = false; InitNewRow?.Invoke(this, new InitNewRowEventArgs(handle)); }
        }
        public override bool PostEditor()
        {
            if (editor == null || !editor.IsModified || posting) return true;
            var ed = editor;
            var e = new BaseContainerValidateEditorEventArgs(editor.EditValue);
            ValidatingEditor?.Invoke(this, e);
            string error = e.Valid ? null : e.ErrorText ?? "Invalid value";
            if (error == null)
            {
                // A sorted list moves the row as it is written. Mono's grid keeps its current cell at the old place, on another row,
                // and leaving the row closes this editor (while posting the value is not written again); the focus follows the row
                // before CellValueChanged.
                ListChangedEventHandler follow = (s, a) => { if (a.ListChangedType == ListChangedType.ItemMoved) FocusedRowHandle = HandleOf(a.NewIndex); };
                var bl = list as IBindingList;
                if (bl != null) bl.ListChanged += follow;
                posting = true;
                try { SetRowCellValue(editRow, editColumn, e.Value); }
                catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is ArgumentException || ex is OverflowException) { error = ex.Message; }
                finally { posting = false; if (bl != null) bl.ListChanged -= follow; }
            }
            if (error != null)
            {
                var ie = new InvalidValueExceptionEventArgs(error, e.Value);
                InvalidValueException?.Invoke(this, ie);
                if (ie.ExceptionMode == ExceptionMode.Ignore) { HideEditor(); return true; }
                editor.ErrorText = ie.ErrorText;
                return false;
            }
            ed.IsModified = false;
            return true;
        }
        public bool CloseEditor()
        {
            if (editor == null || closing) return true;
            if (!PostEditor()) return false;
            HideEditor();
            return true;
        }
        public void HideEditor()
        {
            if (editor == null || closing) return;
            closing = true;
            try
            {
                var ed = editor; editor = null;
                var g = GridControl;
                bool hadFocus = ed.Focused;
                g?.Controls.Remove(ed);
                ed.Dispose();
                if (hadFocus) g?.Focus();
                HiddenEditor?.Invoke(this, EventArgs.Empty);
            }
            finally { closing = false; }
        }
        void OnEditorKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Handled) return;
            if (e.KeyCode == Keys.Escape) { e.Handled = true; HideEditor(); }
            else if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Tab) { e.Handled = true; e.SuppressKeyPress = true; if (CloseEditor()) Step(e.KeyCode == Keys.Tab || OptionsNavigation.EnterMoveNextColumn, e.Shift); }
            else if ((e.KeyCode == Keys.Up || e.KeyCode == Keys.Down) && !(sender is PopupBaseEdit)) { e.Handled = true; if (CloseEditor()) MoveRow(e.KeyCode == Keys.Down ? 1 : -1); }
        }
        void MoveRow(int delta)
        {
            int h = FocusedRowHandle;
            if (h == GridControl.NewItemRowHandle) { if (delta < 0) FocusedRowHandle = DataRowCount - 1; return; }
            if (delta > 0 && h == DataRowCount - 1 && CanAddRows) { AddNewRow(); return; }
            int n = h + delta;
            if (n >= 0 && n < DataRowCount) FocusedRowHandle = n;
        }
        /// <summary>Moves to the next (or previous) editable column; past the last one, to the next row.</summary>
        void Step(bool nextColumn, bool back)
        {
            if (!nextColumn) { MoveRow(1); return; }
            var cols = VisibleColumns.Where(c => c.OptionsColumn.AllowFocus && c.OptionsColumn.TabStop).ToList();
            int i = cols.IndexOf(FocusedColumn) + (back ? -1 : 1);
            if (i >= 0 && i < cols.Count) FocusedColumn = cols[i];
            else if (!back && cols.Count > 0)
            {
                int h = FocusedRowHandle;
                if (h == GridControl.NewItemRowHandle) { if (UpdateCurrentRow() && CanAddRows) AddNewRow(); }
                else if (h + 1 < DataRowCount) FocusedRowHandle = h + 1;
                else if (CanAddRows) AddNewRow();
                FocusedColumn = cols[0];
            }
        }
        internal bool HandleGridKey(Keys keyData)
        {
            var key = keyData & Keys.KeyCode;
            if (editor != null)
            {
                // Keys the open editor passes on (Tab, Enter, Escape; an open drop-down list takes its own)
                // end the edit here, before the grid moves on by itself.
                if (editor is PopupBaseEdit p && p.IsPopupOpen) return false;
                if (key == Keys.Escape) { HideEditor(); return true; }
                if (key == Keys.Enter || (key == Keys.Tab && OptionsNavigation.UseTabKey)) { if (CloseEditor()) Step(key == Keys.Tab || OptionsNavigation.EnterMoveNextColumn, (keyData & Keys.Shift) != 0); return true; }
                return false;
            }
            // With no editor open, Escape drops the new row being added.
            if (key == Keys.Escape && pendingNew != null) { CancelUpdateCurrentRow(); return true; }
            if (key == Keys.F2 || (key == Keys.Enter && (keyData & Keys.Modifiers) == 0 && OptionsBehavior.Editable && CanEdit(FocusedColumn))) { ShowEditor(); return editor != null || key == Keys.F2; }
            if (key == Keys.Down && FocusedRowHandle == DataRowCount - 1 && CanAddRows) { AddNewRow(); return true; }
            if (key == Keys.Tab && OptionsNavigation.UseTabKey) { Step(true, (keyData & Keys.Shift) != 0); return true; }
            return false;
        }
        void OnGridKeyPress(object sender, KeyPressEventArgs e)
        {
            KeyPress?.Invoke(this, e);
            var opened = keyEditor; keyEditor = null;
            if (e.Handled || char.IsControl(e.KeyChar) || (editor != null && editor != opened)) return;
            // The typed key opens the editor (unless the key down already did) and goes into it.
            ShowEditor();
            if (editor != null) { editor.SendKey(null, e); e.Handled = true; }
        }
        void OnCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0) return;
            var g = GridControl;
            var handle = HandleOf(e.RowIndex);
            var column = e.ColumnIndex >= 0 ? ColumnOf(g.Columns[e.ColumnIndex]) : null;
            var cellRect = g.GetCellDisplayRectangle(Math.Max(0, e.ColumnIndex), e.RowIndex, false);
            var m = new DXMouseEventArgs(e.Button, e.Clicks, cellRect.X + e.X, cellRect.Y + e.Y, e.Delta);
            RowCellClick?.Invoke(this, new RowCellClickEventArgs(m, handle, column) { CellValue = column == null ? null : GetRowCellValue(handle, column) });
            RowClick?.Invoke(this, new RowClickEventArgs(m, handle) { HitInfo = CalcHitInfo(m.Location) });
            if (e.Button == MouseButtons.Left && e.Clicks == 1 && column != null && CanEdit(column) && FocusedRowHandle == handle) ShowEditor();
        }
    }
    public enum ErrorType { None, Default, Information, Warning, User1, User2 }
}

namespace DevExpress.Utils
{
    public enum EditorShowMode { Default, MouseDown, MouseUp, Click }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None, Column, Row, RowCell, RowIndicator, EmptyRow, GroupPanel }
    public class GridHitInfo
    {
        public Point HitPoint { get; set; }
        public int RowHandle { get; set; }
        public Columns.GridColumn Column { get; set; }
        public GridHitTest HitTest { get; set; }
        public bool InRow => HitTest == GridHitTest.RowCell || HitTest == GridHitTest.Row || HitTest == GridHitTest.RowIndicator;
        public bool InRowCell => HitTest == GridHitTest.RowCell;
        public bool IsValid => HitTest != GridHitTest.None;
    }
    public class GridCellInfo
    {
        public Columns.GridColumn Column { get; internal set; }
        public int RowHandle { get; internal set; }
        public RepositoryItem Editor { get; set; }
        public Rectangle Bounds { get; internal set; }
    }
    public class GridRowInfo
    {
        public int RowHandle { get; internal set; }
        public Rectangle Bounds { get; internal set; }
    }
    public class GridDataRowInfo : GridRowInfo
    {
        readonly GridView view;
        internal GridDataRowInfo(GridView view, int rowHandle) { this.view = view; RowHandle = rowHandle; }
        public GridCellInfoCollection Cells => new GridCellInfoCollection(view, RowHandle);
    }
    public class GridGroupRowInfo : GridRowInfo
    {
        public string GroupText { get; set; }
        public Rectangle ButtonBounds { get; set; }
        public Rectangle DataBounds { get; set; }
        public bool GroupExpanded { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceGroupButton { get; } = new AppearanceObject();
    }
    public class GridCellInfoCollection
    {
        readonly GridView view; readonly int row;
        internal GridCellInfoCollection(GridView view, int row) { this.view = view; this.row = row; }
        /// <summary>
        /// The cell info carries only the column and row handle here; its Bounds stay empty and its
        /// Editor is null. XtraGrid's cell info holds the cell's drawn bounds and the editor it
        /// uses.
        /// </summary>
        public GridCellInfo this[Columns.GridColumn column] => new GridCellInfo { Column = column, RowHandle = row };
    }
    public class GridRowInfoCollection
    {
        readonly GridView view;
        internal GridRowInfoCollection(GridView view) { this.view = view; }
        /// <summary>
        /// Any valid handle gets a GridDataRowInfo in this stub, whether or not the row is on
        /// screen, and group handles too. XtraGrid's FindRow gives null for a row that is scrolled
        /// out of view and a GridGroupRowInfo for a group row.
        /// </summary>
        public GridRowInfo FindRow(int rowHandle) => view != null && view.IsValidRowHandle(rowHandle) ? new GridDataRowInfo(view, rowHandle) : null;
        /// <summary>
        /// This gives the last row of the whole view, the new item row included when RowCount
        /// counts it, whatever the scroll position; in XtraGrid it is the last row visible on
        /// screen.
        /// </summary>
        public int GetLastVisibleRowIndex() => view == null ? -1 : view.RowCount - 1;
    }
    public class GridViewInfo
    {
        readonly GridView view;
        public GridViewInfo(GridView view) { this.view = view; RowsInfo = new GridRowInfoCollection(view); }
        public GridRowInfoCollection RowsInfo { get; }
        /// <summary>The height the view's rows need (header plus rows), at most the given bounds' height.</summary>
        public int CalcRealViewHeight(Rectangle bounds, bool onlyVisible)
        {
            var g = view?.GridControl;
            int rowH = g?.RowTemplate.Height ?? 22;
            return Math.Min(bounds.Height, (g?.ColumnHeadersHeight ?? 22) + rowH * Math.Max(1, view?.RowCount ?? 1));
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.Drawing
{
    /// <summary>
    /// Draws nothing in this stub; XtraGrid's group row painter fills the background of the group
    /// row described by the info.
    /// </summary>
    public class GroupRowPainter { public void DrawGroupRowBackground(object info) { } }
    public class GridElementsPainter
    {
        public GroupRowPainter GroupRow { get; } = new GroupRowPainter();
        public Utils.Drawing.ObjectPainter OpenCloseButton { get; } = new Utils.Drawing.ObjectPainter();
    }
    public class GridSkinElementsPainter : GridElementsPainter { public GridSkinElementsPainter(DevExpress.XtraGrid.Views.Grid.GridView view) { } }
}
namespace DevExpress.XtraGrid.Skins { internal class NamespaceHolder { } }
