// Stand-in for Infragistics WinForms UltraWinGrid (layout, bands, columns, rows, cells), not the
// vendor's code. The model reads its rows and columns from a BindingSource over the grid's data
// source, so it works before the control is shown; UltraGrid/UltraCombo show it. Written from the
// callers in this tree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Holds a grid's layout, bands, columns, rows, cells and column filters as plain objects, and
    /// reports each change to an IGridHost, which draws them. Reading Bands creates a first band
    /// when there is none, and a band added later from the designer replaces it and takes over its
    /// binding. Bind builds the columns from the bound list's item properties. Rows are rebuilt
    /// lazily from the BindingSource and reuse the row object of an item already seen. Sort
    /// indicators and column filters are written into a DataView's Sort and RowFilter.
    /// </summary>
    public enum AutoFitStyle { None, ResizeAllColumns, ExtendLastColumn }
    /// <summary>
    /// ViewStyle has only SingleBand in this stub, while Infragistics also offers MultiBand for
    /// showing child bands.
    /// </summary>
    public enum ViewStyle { SingleBand }
    public enum ViewStyleBand { Vertical, Horizontal, OutlookGroupBy }
    public enum ScrollBounds { ScrollToLastItem, ScrollToFill }
    public enum ScrollStyle { Deferred, Immediate }
    public enum TabNavigation { NextCell, NextControl }
    public enum CellClickAction { Default, Edit, RowSelect, CellSelect, EditAndSelectText, ActivateOnly }
    public enum Activation { AllowEdit, ActivateOnly, NoEdit, Disabled }
    public enum SelectType { Default, None, Single, Extended }
    public enum HeaderClickAction { Default, Select, SortSingle, SortMulti }
    public enum SortIndicator { None, Ascending, Descending, Disabled }
    public enum AllowAddNew { Default, No, Yes }
    [Flags] public enum AllowMultiCellOperation { Default = 0, None = 1, Copy = 2, Cut = 8, Delete = 16, Undo = 64, Redo = 128, All = 254 }
    public enum RowSelectorHeaderStyle { Default, None, ColumnChooserButtonFixedSize }
    public enum TipStyle { Default, Show, Hide }
    public enum ColumnAutoSizeMode { Default, None, VisibleRows, SiblingRowsOnly, AllRowsInBand }
    public enum RowConnectorStyle { Default, None, Dotted, Dashed, Solid, Inset, Raised }
    public enum NewColumnLoadStyle { Show, Hide }
    public enum PerformAutoSizeType { None, VisibleRows, AllRowsInBand }
    public enum ExcludeFromColumnChooser { Default, Yes, No }
    public enum RowFilterMode { Default, AllRowsInBand, SiblingRowsOnly }
    public enum FilterComparisionOperator { Equals, NotEquals, Like, Match, StartsWith, EndsWith, Contains, DoesNotContain, Custom }
    public enum FilterLogicalOperator { And, Or }
    public enum UltraGridAction { CommitRow, ExitEditMode, NextRow }
    public enum PosChanged { Moved, Sized, HiddenStateChanged, Swapped }

    /// <summary>What the model asks of the control that shows it.</summary>
    internal interface IGridHost
    {
        void LayoutChanged();
        void ColumnChanged(UltraGridColumn column);
        void DataChanged();
        bool IsSelected(UltraGridRow row);
        void SetSelected(UltraGridRow row, bool selected);
        void SetHidden(UltraGridRow row, bool hidden);
        UltraGridRow ActiveRow { get; set; }
        object EditingValue(UltraGridCell cell, out bool editing);
        void AutoResizeColumns();
    }

    /// <summary>The grid's layout: its bands and the settings that apply to all of them.</summary>
    public class UltraGridLayout
    {
        private AutoFitStyle _autoFitStyle;

        internal UltraGridLayout(IGridHost host)
        {
            Host = host;
            Override = new UltraGridOverride(LayoutChanged);
            Bands = new BandsCollection(this);
        }

        internal IGridHost Host { get; }
        internal void LayoutChanged() { Host?.LayoutChanged(); }
        /// <summary>The thread that made the grid, and that thread's context, which runs the work handed to it.</summary>
        internal int Thread { get; } = System.Threading.Thread.CurrentThread.ManagedThreadId;
        internal System.Threading.SynchronizationContext Context { get; } = System.Threading.SynchronizationContext.Current;

        public Appearance Appearance { get; set; } = new Appearance();
        public UltraGridOverride Override { get; }
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public BandsCollection Bands { get; }
        public BandsCollection BandsSerializer => Bands;
        public AutoFitStyle AutoFitStyle { get => _autoFitStyle; set { _autoFitStyle = value; LayoutChanged(); } }
        public ViewStyle ViewStyle { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public TabNavigation TabNavigation { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public int InterBandSpacing { get; set; }
        public Color RowConnectorColor { get; set; }
        public RowConnectorStyle RowConnectorStyle { get; set; }
        public NewColumnLoadStyle NewColumnLoadStyle { get; set; }

        /// <summary>
        /// This stub ignores both arguments and leaves the resizing to the host. Infragistics uses
        /// them to choose which rows are measured and whether hidden columns are sized.
        /// </summary>
        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType autoSizeType) { Host?.AutoResizeColumns(); }
    }

    /// <summary>Settings for rows, cells and headers; the host applies those it can show.</summary>
    public class UltraGridOverride
    {
        private readonly Action _changed;
        private DefaultableBoolean _rowSelectors, _allowUpdate, _allowDelete;
        private CellClickAction _cellClickAction;
        private SelectType _selectTypeRow;

        internal UltraGridOverride(Action changed) { _changed = changed; }

        public DefaultableBoolean RowSelectors { get => _rowSelectors; set { _rowSelectors = value; _changed(); } }
        public DefaultableBoolean AllowUpdate { get => _allowUpdate; set { _allowUpdate = value; _changed(); } }
        public DefaultableBoolean AllowDelete { get => _allowDelete; set { _allowDelete = value; _changed(); } }
        public CellClickAction CellClickAction { get => _cellClickAction; set { _cellClickAction = value; _changed(); } }
        public SelectType SelectTypeRow { get => _selectTypeRow; set { _selectTypeRow = value; _changed(); } }
        public SelectType SelectTypeCell { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public SelectType SelectTypeGroupByRow { get; set; }
        public AllowAddNew AllowAddNew { get; set; }
        public DefaultableBoolean AllowGroupBy { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public AllowMultiCellOperation AllowMultiCellOperations { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public int CellPadding { get; set; }
        public ColumnAutoSizeMode ColumnAutoSizeMode { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public int RowSelectorWidth { get; set; }
        public int RowSpacingBefore { get; set; }
        public TipStyle TipStyleScroll { get; set; }
        public RowFilterMode RowFilterMode { get; set; }
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();
        public Appearance CardAreaAppearance { get; set; } = new Appearance();
        public Appearance CellAppearance { get; set; } = new Appearance();
        public Appearance GroupByRowAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public Appearance RowAppearance { get; set; } = new Appearance();
        public Appearance RowSelectorAppearance { get; set; } = new Appearance();
        public Appearance SelectedCellAppearance { get; set; } = new Appearance();
        public Appearance SelectedRowAppearance { get; set; } = new Appearance();
        public Appearance TemplateAddRowAppearance { get; set; } = new Appearance();
    }

    public class GroupByBox
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance BandLabelAppearance { get; set; } = new Appearance();
        public Appearance PromptAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyle { get; set; }
        public string Prompt { get; set; }
        public bool Hidden { get; set; }
    }

    public class BandsCollection : IEnumerable<UltraGridBand>
    {
        private readonly List<UltraGridBand> _bands = new List<UltraGridBand>();
        private readonly UltraGridLayout _layout;
        private UltraGridBand _implicit;

        internal BandsCollection(UltraGridLayout layout) { _layout = layout; }

        public int Count => Count0();
        public UltraGridBand this[int index] { get { EnsureFirst(); return _bands[index]; } }

        /// <summary>Adds a band laid out in the designer; the first one is the grid's only band and
        /// takes the place of the band made when the layout was read before.</summary>
        public void Add(UltraGridBand band)
        {
            var replaced = _implicit;
            if (replaced != null) { _bands.Remove(replaced); _implicit = null; }
            band.Layout = _layout;
            band.Index = _bands.Count;
            _bands.Add(band);
            if (replaced?.Source != null) band.Bind(replaced.Source);
        }

        private int Count0() { EnsureFirst(); return _bands.Count; }

        private void EnsureFirst()
        {
            if (_bands.Count > 0) return;
            var band = new UltraGridBand("Band 0", -1);
            Add(band);
            _implicit = band;
        }

        public IEnumerator<UltraGridBand> GetEnumerator() { EnsureFirst(); return _bands.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridBand
    {
        private bool _colHeadersVisible = true;
        private readonly List<UltraGridColumn> _sorted = new List<UltraGridColumn>();

        /// <summary>
        /// This stub ignores parentIndex, and the band keeps no parent. In Infragistics the band is
        /// linked to a parent band for hierarchical data.
        /// </summary>
        public UltraGridBand(string key, int parentIndex)
        {
            Key = key;
            Columns = new ColumnsCollection(this);
            ColumnFilters = new ColumnFiltersCollection(this);
            Override = new UltraGridOverride(() => Layout?.LayoutChanged());
        }

        public string Key { get; }
        public int Index { get; internal set; }
        internal UltraGridLayout Layout { get; set; }
        public ColumnsCollection Columns { get; }
        public ColumnFiltersCollection ColumnFilters { get; }
        public UltraGridOverride Override { get; }
        public bool ColHeadersVisible { get => _colHeadersVisible; set { _colHeadersVisible = value; Layout?.LayoutChanged(); } }

        internal BindingSource Source { get; set; }
        internal RowsCollection Rows { get; set; }
        internal IGridHost Host => Layout?.Host;

        /// <summary>Takes the columns of the bound list; a column laid out in the designer keeps its
        /// settings when the list has a column of that key.</summary>
        internal void Bind(BindingSource source)
        {
            Source = source;
            var columns = new List<UltraGridColumn>();
            if (source != null)
            {
                foreach (PropertyDescriptor p in source.GetItemProperties(null))
                {
                    if (typeof(IList).IsAssignableFrom(p.PropertyType) && p.PropertyType != typeof(byte[])) continue;
                    var c = Columns.Exists(p.Name) ? Columns[p.Name] : new UltraGridColumn(p.Name);
                    c.Descriptor = p;
                    columns.Add(c);
                }
            }
            Columns.Reset(columns);
            _sorted.RemoveAll(c => !columns.Contains(c));
            foreach (var c in columns)
                if ((c.SortIndicator == SortIndicator.Ascending || c.SortIndicator == SortIndicator.Descending) && !_sorted.Contains(c)) _sorted.Add(c);
            if (Rows == null) Rows = new RowsCollection(this);
            Rows.Invalidate();
            ApplySort();
            ApplyFilter();
        }

        internal void SortChanged(UltraGridColumn column)
        {
            _sorted.Remove(column);
            if (column.SortIndicator == SortIndicator.Ascending || column.SortIndicator == SortIndicator.Descending) _sorted.Add(column);
            ApplySort();
        }

        /// <summary>Sorts a DataView-backed list by the columns given a sort indicator, in the order set.</summary>
        internal void ApplySort()
        {
            // Sorting here sets the DataView's own Sort, so anything else reading the view sees
            // that order, and a list that is not a DataView is not sorted at all. Infragistics
            // sorts its own rows and leaves the data source's order alone.
            if (!(Source?.List is DataView view)) return;
            string sort = string.Join(", ", _sorted.Where(c => c.Band == this && c.Descriptor != null)
                .Select(c => Bracket(c.Key) + (c.SortIndicator == SortIndicator.Descending ? " DESC" : " ASC")));
            if (sort.Length > 0 && view.Sort != sort) view.Sort = sort;
        }

        /// <summary>Filters a DataView-backed list once the band's column filters have been used.</summary>
        internal void ApplyFilter()
        {
            // Filtering here sets the DataView's RowFilter, so filtered-out rows leave the view
            // for every reader, and a list that is not a DataView is not filtered. Infragistics
            // filters its own rows and leaves the data source alone.
            if (!(Source?.List is DataView view) || !ColumnFilters.Used) return;
            string filter = ColumnFilters.Expression();
            if ((view.RowFilter ?? string.Empty) != filter) view.RowFilter = filter;
        }

        internal static string Bracket(string name) { return "[" + name.Replace("\\", "\\\\").Replace("]", "\\]") + "]"; }
    }

    public class ColumnsCollection : IEnumerable<UltraGridColumn>
    {
        private List<UltraGridColumn> _columns = new List<UltraGridColumn>();
        private readonly UltraGridBand _band;

        internal ColumnsCollection(UltraGridBand band) { _band = band; }

        public int Count => _columns.Count;
        public UltraGridColumn this[int index] => _columns[index];

        /// <summary>The column of that key (keys match without regard to case).</summary>
        public UltraGridColumn this[string key]
        {
            get
            {
                var c = _columns.FirstOrDefault(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase));
                if (c == null) throw new ArgumentException("Key not found: " + key, nameof(key));
                return c;
            }
        }

        public bool Exists(string key) { return _columns.Any(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase)); }

        /// <summary>Adds designer columns (UltraGridColumn objects).</summary>
        public void AddRange(object[] columns)
        {
            foreach (UltraGridColumn c in columns) Attach(c);
        }

        private void Attach(UltraGridColumn c)
        {
            c.Band = _band;
            c.Index = _columns.Count;
            _columns.Add(c);
        }

        internal void Reset(List<UltraGridColumn> columns)
        {
            _columns = new List<UltraGridColumn>();
            foreach (var c in columns) Attach(c);
        }

        public IEnumerator<UltraGridColumn> GetEnumerator() { return _columns.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridColumn
    {
        private bool _hidden;
        private int _width;
        private string _format;
        private Activation _cellActivation;
        private SortIndicator _sortIndicator;

        public UltraGridColumn(string key) : this(key, -1) { }
        public UltraGridColumn(string key, int index) { Key = key; Header = new ColumnHeader(this); CellAppearance.Changed += (s, e) => Changed(); }

        /// <summary>Designer form: key, position, value list, sort position, sort indicator, hidden.</summary>
        public UltraGridColumn(string key, int index, object valueList, int sortIndex, SortIndicator sortIndicator, bool hidden) : this(key, index)
        {
            _hidden = hidden;
            _sortIndicator = sortIndicator;
        }

        public string Key { get; }
        public int Index { get; internal set; }
        public UltraGridBand Band { get; internal set; }
        public ColumnHeader Header { get; }
        public Appearance CellAppearance { get; } = new Appearance();
        public CellClickAction CellClickAction { get; set; }
        public object Tag { get; set; }
        public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public Type DataType => Descriptor?.PropertyType ?? typeof(object);

        public bool Hidden { get => _hidden; set { _hidden = value; Changed(); } }
        public int Width { get => _width > 0 ? _width : 100; set { _width = value; Changed(); } }
        public string Format { get => _format; set { _format = value; Changed(); } }
        public Activation CellActivation { get => _cellActivation; set { _cellActivation = value; Changed(); } }

        public SortIndicator SortIndicator
        {
            get => _sortIndicator;
            set { _sortIndicator = value; Band?.SortChanged(this); }
        }

        internal PropertyDescriptor Descriptor { get; set; }
        internal bool HasWidth => _width > 0;
        internal void SetWidthFromView(int width) { _width = width; }
        internal void Changed() { Band?.Host?.ColumnChanged(this); }

        internal object GetValue(object item)
        {
            if (Descriptor == null || item == null) return null;
            return Descriptor.GetValue(item);
        }

        internal void SetValue(object item, object value)
        {
            if (item is DataRowView drv) drv.Row[Descriptor.Name] = value ?? DBNull.Value;
            else Descriptor?.SetValue(item, value);
        }

        internal string Text(object value)
        {
            if (value == null || value == DBNull.Value) return string.Empty;
            if (!string.IsNullOrEmpty(_format) && value is IFormattable f) return f.ToString(_format, CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }
    }

    public class ColumnHeader
    {
        private string _caption;
        private int _visiblePosition = -1;

        internal ColumnHeader(UltraGridColumn column) { Column = column; Appearance.Changed += (s, e) => column.Changed(); }

        public UltraGridColumn Column { get; }
        public Appearance Appearance { get; set; } = new Appearance();
        public string Caption { get => _caption ?? Column.Key; set { _caption = value; Column.Changed(); } }
        public int VisiblePosition { get => _visiblePosition; set { _visiblePosition = value; Column.Changed(); } }
        /// <summary>
        /// The header height is always 20 in this stub. Infragistics works the height out from the
        /// header's appearance and font.
        /// </summary>
        public Size SizeResolved => new Size(Column.Width, 20);
    }

    public class RowsCollection : IEnumerable<UltraGridRow>
    {
        private readonly UltraGridBand _band;
        private List<UltraGridRow> _rows;
        private Dictionary<object, UltraGridRow> _byItem = new Dictionary<object, UltraGridRow>();

        internal RowsCollection(UltraGridBand band) { _band = band; }

        internal void Invalidate() { _rows = null; }

        private List<UltraGridRow> List
        {
            get
            {
                if (_rows != null) return _rows;
                var rows = new List<UltraGridRow>();
                var byItem = new Dictionary<object, UltraGridRow>();
                var source = _band.Source;
                if (source != null)
                {
                    for (int i = 0; i < source.Count; i++)
                    {
                        object item = source[i];
                        UltraGridRow row = null;
                        if (item != null && !byItem.ContainsKey(item))
                        {
                            _byItem.TryGetValue(item, out row);
                            row = row ?? new UltraGridRow(_band, item);
                            byItem[item] = row;
                        }
                        row = row ?? new UltraGridRow(_band, item);
                        row.Index = i;
                        rows.Add(row);
                    }
                }
                _byItem = byItem;
                return _rows = rows;
            }
        }

        public int Count => List.Count;
        public UltraGridRow this[int index] => List[index];

        /// <summary>Rows are never grouped here, so there is nothing to expand.</summary>
        public void ExpandAll(bool recursive) { }

        public IEnumerator<UltraGridRow> GetEnumerator() { return List.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridRow
    {
        private CellsCollection _cells;
        private bool _hidden;

        internal UltraGridRow(UltraGridBand band, object listObject) { Band = band; ListObject = listObject; }

        public UltraGridBand Band { get; }
        public object ListObject { get; }
        public int Index { get; internal set; }
        /// <summary>The row's place in the bound list; sorting and filtering here act on the list itself, so it is Index.</summary>
        public int ListIndex => Index;
        public CellsCollection Cells => _cells ?? (_cells = new CellsCollection(this));

        public bool Selected
        {
            get => Band.Host != null && Band.Host.IsSelected(this);
            set => Band.Host?.SetSelected(this, value);
        }

        /// <summary>A hidden row stays in Rows (and in a selection) but is not shown.</summary>
        public bool Hidden
        {
            get => _hidden;
            set { _hidden = value; Band.Host?.SetHidden(this, value); }
        }

        public object GetCellValue(string key) { return Cells[key]?.Value; }
        internal object GetCellValue(UltraGridColumn column) { return column.GetValue(ListObject); }
    }

    public class CellsCollection : IEnumerable<UltraGridCell>
    {
        private readonly UltraGridRow _row;
        private readonly Dictionary<UltraGridColumn, UltraGridCell> _cells = new Dictionary<UltraGridColumn, UltraGridCell>();

        internal CellsCollection(UltraGridRow row) { _row = row; }

        public int Count => _row.Band.Columns.Count;
        public UltraGridCell this[int index] => this[_row.Band.Columns[index]];

        /// <summary>The cell of that column key, or null when the band has no such column.</summary>
        public UltraGridCell this[string key] => _row.Band.Columns.Exists(key) ? this[_row.Band.Columns[key]] : null;

        public UltraGridCell this[UltraGridColumn column]
        {
            get
            {
                if (!_cells.TryGetValue(column, out var cell)) _cells[column] = cell = new UltraGridCell(_row, column);
                return cell;
            }
        }

        public IEnumerator<UltraGridCell> GetEnumerator() { return _row.Band.Columns.Select(c => this[c]).GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridCell
    {
        private EmbeddableEditorBase _editor;

        internal UltraGridCell(UltraGridRow row, UltraGridColumn column) { Row = row; Column = column; }

        public UltraGridRow Row { get; }
        public UltraGridColumn Column { get; }
        /// <summary>The value in the bound list; setting it writes the list (a DataRow directly). Set from
        /// another thread than the grid's, the write is handed to the grid's thread (under Mono a caller's
        /// InvokeRequired is false while its control has no handle of its own, so a worker's write gets here).</summary>
        public object Value
        {
            get => Column.GetValue(Row.ListObject);
            set
            {
                var layout = Row.Band.Layout;
                if (layout.Thread != System.Threading.Thread.CurrentThread.ManagedThreadId)
                {
                    layout.Context.Post(v => Value = v, value);
                    return;
                }
                Column.SetValue(Row.ListObject, value);
                Row.Band.Host?.DataChanged();
            }
        }

        public string Text => Column.Text(Value);

        /// <summary>The editor of the cell: while the cell is being edited its Value is the edited
        /// value, not yet in the list.</summary>
        public EmbeddableEditorBase EditorResolved => _editor ?? (_editor = new EmbeddableEditorBase(
            () => { bool editing = false; object v = Row.Band.Host != null ? Row.Band.Host.EditingValue(this, out editing) : null; return editing ? v : Value; },
            v => Value = v, null));
    }

    /// <summary>Filters of a band; they become the filter of the band's list.</summary>
    public class ColumnFiltersCollection
    {
        private readonly UltraGridBand _band;
        private readonly Dictionary<UltraGridColumn, ColumnFilter> _filters = new Dictionary<UltraGridColumn, ColumnFilter>();
        private FilterLogicalOperator _logicalOperator;

        internal ColumnFiltersCollection(UltraGridBand band) { _band = band; }

        public ColumnFilter this[int index] => this[_band.Columns[index]];
        public ColumnFilter this[string key] => this[_band.Columns[key]];

        public ColumnFilter this[UltraGridColumn column]
        {
            get
            {
                if (!_filters.TryGetValue(column, out var f)) _filters[column] = f = new ColumnFilter(column, Changed);
                return f;
            }
        }

        internal bool Used { get; private set; }
        private void Changed() { Used = true; _band.ApplyFilter(); }

        public FilterLogicalOperator LogicalOperator { get => _logicalOperator; set { _logicalOperator = value; Changed(); } }

        public void ClearAllFilters()
        {
            foreach (var f in _filters.Values) f.FilterConditions.ClearSilently();
            Changed();
        }

        internal string Expression()
        {
            var parts = _filters.Values.Where(f => f.Column.Band == _band && f.Column.Descriptor != null)
                .Select(f => f.Expression()).Where(s => s.Length > 0).ToList();
            if (parts.Count == 0) return string.Empty;
            return string.Join(_logicalOperator == FilterLogicalOperator.Or ? " OR " : " AND ", parts.Select(p => "(" + p + ")"));
        }
    }

    public class ColumnFilter
    {
        internal ColumnFilter(UltraGridColumn column, Action changed)
        {
            Column = column;
            FilterConditions = new FilterConditionsCollection(changed);
        }

        public UltraGridColumn Column { get; }
        public FilterConditionsCollection FilterConditions { get; }
        public FilterLogicalOperator LogicalOperator { get; set; } = FilterLogicalOperator.And;

        internal string Expression()
        {
            var parts = FilterConditions.Select(c => c.Expression(Column)).Where(s => s.Length > 0).ToList();
            return string.Join(LogicalOperator == FilterLogicalOperator.Or ? " OR " : " AND ", parts);
        }
    }

    public class FilterConditionsCollection : IEnumerable<FilterCondition>
    {
        private readonly List<FilterCondition> _conditions = new List<FilterCondition>();
        private readonly Action _changed;

        internal FilterConditionsCollection(Action changed) { _changed = changed; }

        public int Count => _conditions.Count;

        public FilterCondition Add(FilterComparisionOperator comparisionOperator, object compareValue)
        {
            var c = new FilterCondition(comparisionOperator, compareValue);
            _conditions.Add(c);
            _changed();
            return c;
        }

        public void Clear() { _conditions.Clear(); _changed(); }
        internal void ClearSilently() { _conditions.Clear(); }

        public IEnumerator<FilterCondition> GetEnumerator() { return _conditions.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class FilterCondition
    {
        public FilterCondition(FilterComparisionOperator comparisionOperator, object compareValue)
        {
            ComparisionOperator = comparisionOperator;
            CompareValue = compareValue;
        }

        public FilterComparisionOperator ComparisionOperator { get; }
        public object CompareValue { get; }

        /// <summary>The condition as a DataView filter over the column's text. A date column's text is the one its
        /// cell shows (the column's format, else the date as the view draws it in the current culture), which a
        /// filter expression cannot make: Contains keeps the list's dates whose text contains the text typed, or
        /// which the text names as a whole date.</summary>
        internal string Expression(UltraGridColumn column)
        {
            string text = "Convert(" + UltraGridBand.Bracket(column.Key) + ", 'System.String')";
            string v = Convert.ToString(CompareValue, CultureInfo.InvariantCulture) ?? string.Empty;
            if (column.DataType == typeof(DateTime) && ComparisionOperator == FilterComparisionOperator.Contains && column.Band.Source?.List is DataView view)
            {
                bool whole = DateTime.TryParse(v, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out DateTime typed);
                var dates = view.Table.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).Select(r => r[column.Key]).OfType<DateTime>()
                    .Distinct().Where(d => whole && d == typed || (string.IsNullOrEmpty(column.Format) ? TypeDescriptor.GetConverter(d).ConvertToString(null,
                        CultureInfo.CurrentCulture, d) : d.ToString(column.Format, CultureInfo.CurrentCulture)).IndexOf(v, StringComparison.CurrentCultureIgnoreCase) >= 0)
                    .Select(d => "#" + d.ToString("yyyy-MM-dd'T'HH:mm:ss.fffffff", CultureInfo.InvariantCulture) + "#").ToList();
                return dates.Count == 0 ? "false" : UltraGridBand.Bracket(column.Key) + " IN (" + string.Join(", ", dates) + ")";
            }
            string like = v.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]");
            string literal = "'" + v.Replace("'", "''") + "'";
            switch (ComparisionOperator)
            {
                case FilterComparisionOperator.Contains: return text + " LIKE '%" + like + "%'";
                case FilterComparisionOperator.DoesNotContain: return text + " NOT LIKE '%" + like + "%'";
                case FilterComparisionOperator.StartsWith: return text + " LIKE '" + like + "%'";
                case FilterComparisionOperator.EndsWith: return text + " LIKE '%" + like + "'";
                case FilterComparisionOperator.Equals: return text + " = " + literal;
                case FilterComparisionOperator.NotEquals: return text + " <> " + literal;
                // Like, Match and Custom give an empty string here, and the callers drop empty
                // parts, so such a condition filters nothing. Infragistics applies wildcard
                // matching for Like and regular-expression matching for Match.
                default: return string.Empty;
            }
        }
    }

    public class InitializeLayoutEventArgs : EventArgs
    {
        public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; }
        public UltraGridLayout Layout { get; }
    }

    public class RowEventArgs : EventArgs
    {
        public RowEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; }
    }

    public class DoubleClickRowEventArgs : EventArgs
    {
        public DoubleClickRowEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; }
    }

    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; }
    }

    public class DoubleClickCellEventArgs : CellEventArgs
    {
        public DoubleClickCellEventArgs(UltraGridCell cell) : base(cell) { }
    }

    public class InitializeGroupByRowEventArgs : EventArgs { }
    public class ColScrollRegionEventArgs : EventArgs { }

    public class AfterColPosChangedEventArgs : EventArgs
    {
        public AfterColPosChangedEventArgs(PosChanged posChanged, ColumnHeader[] columnHeaders) { PosChanged = posChanged; ColumnHeaders = columnHeaders; }
        public PosChanged PosChanged { get; }
        public ColumnHeader[] ColumnHeaders { get; }
    }

    public delegate void InitializeLayoutEventHandler(object sender, InitializeLayoutEventArgs e);
    public delegate void RowEventHandler(object sender, RowEventArgs e);
    public delegate void DoubleClickRowEventHandler(object sender, DoubleClickRowEventArgs e);
    public delegate void DoubleClickCellEventHandler(object sender, DoubleClickCellEventArgs e);
    public delegate void CellEventHandler(object sender, CellEventArgs e);
    public delegate void InitializeGroupByRowEventHandler(object sender, InitializeGroupByRowEventArgs e);
    public delegate void ColScrollRegionEventHandler(object sender, ColScrollRegionEventArgs e);
    public delegate void AfterColPosChangedEventHandler(object sender, AfterColPosChangedEventArgs e);

    /// <summary>The built-in strings of every grid in the process.</summary>
    public static class Resources
    {
        public static Infragistics.Shared.ResourceCustomizer Customizer { get; } = new Infragistics.Shared.ResourceCustomizer();
    }

    internal static class DataLists
    {
        /// <summary>A BindingSource over a data source: a DataSet/DataTable/list is taken as it is,
        /// another sequence (a dictionary, say) is copied into a typed list first.</summary>
        internal static BindingSource Wrap(object dataSource, string dataMember)
        {
            if (dataSource is BindingSource bs && string.IsNullOrEmpty(dataMember)) return bs;
            object source = dataSource;
            if (!(source is IList) && !(source is IListSource) && !(source is BindingSource) && source is IEnumerable e)
            {
                Type itemType = source.GetType().GetInterfaces()
                    .Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IEnumerable<>))
                    .Select(i => i.GetGenericArguments()[0]).FirstOrDefault() ?? typeof(object);
                var list = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(itemType));
                foreach (object o in e) list.Add(o);
                source = list;
            }
            return new BindingSource(source, dataMember ?? string.Empty);
        }
    }
}
