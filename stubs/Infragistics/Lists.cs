// Stand-in for Infragistics WinForms UltraWinListView, UltraWinExplorerBar, UltraWinDock and
// UltraWinDataSource, not the vendor's code: the list view is a WinForms ListView, the explorer bar a
// panel of group buttons, the dock manager and data source plain holders. Written from the callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle { List, Details, Icons, Tiles }

    public class UltraListViewSubItemColumn
    {
        public UltraListViewSubItemColumn(string key) { Key = key; }
        public string Key { get; set; }
    }

    public class UltraListViewSubItem
    {
        private readonly ListViewItem.ListViewSubItem _item;
        internal UltraListViewSubItem(ListViewItem.ListViewSubItem item) { _item = item; }
        public object Value { get => _item.Text; set => _item.Text = value?.ToString() ?? string.Empty; }
    }

    /// <summary>A row of the list: Key identifies it, Value is its main text.</summary>
    public class UltraListViewItem
    {
        internal readonly ListViewItem Item;

        public UltraListViewItem(string key)
        {
            Key = key;
            Item = new ListViewItem(key) { Name = key, Tag = this };
            // Only an int image index reaches the item; an Image object set on the appearance is
            // not shown, whereas Infragistics accepts either an image or an index.
            Appearance.Changed += (s, e) => { if (Appearance.Image is int i) Item.ImageIndex = i; };
        }

        public string Key { get; }
        public int Index => Item.Index;
        public Appearance Appearance { get; } = new Appearance();
        public object Value { get => Item.Text; set => Item.Text = value?.ToString() ?? string.Empty; }

        /// <summary>The sub-item of the list's n-th sub-item column.</summary>
        public IList<UltraListViewSubItem> SubItems
        {
            get
            {
                int columns = Math.Max(1, (Item.ListView?.Columns.Count ?? 2) - 1);
                while (Item.SubItems.Count < columns + 1) Item.SubItems.Add(string.Empty);
                return Enumerable.Range(1, columns).Select(i => new UltraListViewSubItem(Item.SubItems[i])).ToList();
            }
        }
    }

    public class UltraListViewItemsCollection : IEnumerable<UltraListViewItem>
    {
        private readonly ListView _view;
        internal UltraListViewItemsCollection(ListView view) { _view = view; }

        public int Count => _view.Items.Count;
        public UltraListViewItem this[int index] => (UltraListViewItem)_view.Items[index].Tag;
        public bool Exists(string key) { return this.Any(i => i.Key == key); }
        public int Add(UltraListViewItem item) { return _view.Items.Add(item.Item).Index; }
        public void Insert(int index, UltraListViewItem item) { _view.Items.Insert(index, item.Item); }
        public void Remove(UltraListViewItem item) { _view.Items.Remove(item.Item); }
        public IEnumerator<UltraListViewItem> GetEnumerator() { return _view.Items.Cast<ListViewItem>().Select(i => (UltraListViewItem)i.Tag).ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraListViewSelectedItemsCollection : IEnumerable<UltraListViewItem>
    {
        private readonly ListView _view;
        internal UltraListViewSelectedItemsCollection(ListView view) { _view = view; }

        private List<UltraListViewItem> Items() { return _view.Items.Cast<ListViewItem>().Where(i => i.Selected).Select(i => (UltraListViewItem)i.Tag).ToList(); }

        public int Count => Items().Count;
        public UltraListViewItem this[int index] => Items()[index];
        public void Add(UltraListViewItem item) { item.Item.Selected = true; }
        public void Clear() { foreach (ListViewItem i in _view.Items) i.Selected = false; }
        public IEnumerator<UltraListViewItem> GetEnumerator() { return Items().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraListViewSubItemColumnsCollection
    {
        private readonly UltraListView _view;
        internal UltraListViewSubItemColumnsCollection(UltraListView view) { _view = view; }

        public void AddRange(UltraListViewSubItemColumn[] columns)
        {
            foreach (var c in columns) _view.Columns.Add(c.Key, c.Key, 200);
        }
    }

    public class UltraListViewItemSettings
    {
        private readonly ListView _view;
        internal UltraListViewItemSettings(ListView view) { _view = view; }
        public DefaultableBoolean AllowEdit { get => _view.LabelEdit ? DefaultableBoolean.True : DefaultableBoolean.False; set => _view.LabelEdit = value == DefaultableBoolean.True; }
    }

    public class UltraListViewSettingsList
    {
        private readonly ListView _view;
        internal UltraListViewSettingsList(ListView view) { _view = view; }
        public ImageList ImageList { get => _view.SmallImageList; set => _view.SmallImageList = value; }
    }

    /// <summary>List view in details style: a first column for the items' values, then the sub-item columns.</summary>
    public class UltraListView : ListView, ISupportInitialize
    {
        public UltraListView()
        {
            Items = new UltraListViewItemsCollection(this);
            SelectedItems = new UltraListViewSelectedItemsCollection(this);
            SubItemColumns = new UltraListViewSubItemColumnsCollection(this);
            ItemSettings = new UltraListViewItemSettings(this);
            ViewSettingsList = new UltraListViewSettingsList(this);
            FullRowSelect = true;
            HideSelection = false;
            Columns.Add(string.Empty, 200);
            base.View = System.Windows.Forms.View.Details;
        }

        public new UltraListViewItemsCollection Items { get; }
        public new UltraListViewSelectedItemsCollection SelectedItems { get; }
        public UltraListViewSubItemColumnsCollection SubItemColumns { get; }
        public UltraListViewItemSettings ItemSettings { get; }
        public UltraListViewSettingsList ViewSettingsList { get; }

        public new UltraListViewStyle View
        {
            // Only Details reads back as itself here: a view set to Icons or Tiles reads back as
            // List, while the Infragistics list view returns whichever style was set.
            get => base.View == System.Windows.Forms.View.Details ? UltraListViewStyle.Details : UltraListViewStyle.List;
            set => base.View = value == UltraListViewStyle.Details ? System.Windows.Forms.View.Details
                : value == UltraListViewStyle.Icons ? System.Windows.Forms.View.LargeIcon
                : value == UltraListViewStyle.Tiles ? System.Windows.Forms.View.Tile : System.Windows.Forms.View.List;
        }

        public UltraListViewItem ActiveItem
        {
            get => FocusedItem?.Tag as UltraListViewItem;
            set => FocusedItem = value?.Item;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum UltraExplorerBarStyle { ExplorerBar, OutlookNavigationPane }
    public enum GroupStyle { Default, ControlContainer }

    public class UltraExplorerBarGroup
    {
        public string Text { get; set; }
    }

    public class GroupSettings
    {
        public GroupStyle Style { get; set; }
    }

    public class UltraExplorerBarGroupsCollection : IEnumerable<UltraExplorerBarGroup>
    {
        private readonly List<UltraExplorerBarGroup> _groups = new List<UltraExplorerBarGroup>();
        private readonly UltraExplorerBar _bar;
        internal UltraExplorerBarGroupsCollection(UltraExplorerBar bar) { _bar = bar; }

        public void AddRange(UltraExplorerBarGroup[] groups)
        {
            foreach (var g in groups)
            {
                _groups.Add(g);
                // The button's caption is copied from Text once, so renaming a group afterwards
                // leaves its button unchanged, unlike the Infragistics explorer bar, whose group
                // headers follow their Text.
                _bar.Controls.Add(new Button { Text = g.Text, Dock = DockStyle.Bottom, FlatStyle = FlatStyle.Flat });
            }
        }

        public IEnumerator<UltraExplorerBarGroup> GetEnumerator() { return _groups.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>Navigation pane: a panel with one button per group at its foot.</summary>
    public class UltraExplorerBar : Panel, ISupportInitialize
    {
        public UltraExplorerBar() { Groups = new UltraExplorerBarGroupsCollection(this); }

        public UltraExplorerBarGroupsCollection Groups { get; }
        public GroupSettings GroupSettings { get; } = new GroupSettings();
        public UltraExplorerBarStyle Style { get; set; }
        public string SettingsKey { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinDock
{
    public enum DockAreaLayoutStyle { FillContainer, Free }
    public enum WindowStyle { Default, Office2000, VisualStudio2005, Windows, WindowsXP, Office2007 }

    /// <summary>Holds the dock layout of a host; nothing is docked through it here.</summary>
    public class UltraDockManager : Component, ISupportInitialize
    {
        public UltraDockManager() { }
        public UltraDockManager(IContainer container) { container?.Add(this); }

        public Control HostControl { get; set; }
        public DockAreaLayoutStyle LayoutStyle { get; set; }
        public WindowStyle WindowStyle { get; set; }
        public string SettingsKey { get; set; }
        public bool CompressUnpinnedTabs { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Edge strip for unpinned panes: empty here, so it takes no room.</summary>
    public class UnpinnedTabArea : Control
    {
        public UltraDockManager Owner { get; set; }
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); Visible = false; }
    }

    public class AutoHideControl : Control
    {
        public UltraDockManager Owner { get; set; }
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); Visible = false; }
    }
}

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumn
    {
        public UltraDataColumn(string key) { Key = key; }
        public string Key { get; }
    }

    public class UltraDataBand
    {
        public UltraDataColumnsCollection Columns { get; } = new UltraDataColumnsCollection();
    }

    public class UltraDataColumnsCollection : IEnumerable<UltraDataColumn>
    {
        private readonly List<UltraDataColumn> _columns = new List<UltraDataColumn>();
        public void AddRange(object[] columns) { _columns.AddRange(columns.Cast<UltraDataColumn>()); }
        public IEnumerator<UltraDataColumn> GetEnumerator() { return _columns.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>A data source described in the designer; it holds its band's columns.</summary>
    public class UltraDataSource : Component, ISupportInitialize
    {
        public UltraDataSource() { }
        public UltraDataSource(IContainer container) { container?.Add(this); }
        /// <summary>
        /// Only the band's column list is kept: this stub holds no rows and offers nothing to bind
        /// to, while the Infragistics data source serves rows to bound controls.
        /// </summary>
        public UltraDataBand Band { get; } = new UltraDataBand();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
