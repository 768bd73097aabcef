// Stand-in for Infragistics WinForms UltraWinToolbars, not the vendor's code: the manager's toolbars
// are shown as a MenuStrip (main menu bar) or ToolStrips inside the dock areas, popup tools as menus;
// a click on any of them raises the manager's ToolClick. Written from the callers in this tree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public enum DockedPosition { Top, Bottom, Left, Right }
    public enum ToolDisplayStyle { Default, ImageAndText, TextOnlyAlways }

    public class AppearancesHolder
    {
        public Appearance Appearance { get; set; } = new Appearance();
    }

    /// <summary>Properties shared by every instance of a tool key; a change shows at once.</summary>
    public class SharedProps
    {
        private string _caption;
        private bool _visible = true;

        internal event EventHandler Changed;

        /// <summary>
        /// Only Caption and Visible raise Changed, so a later change to an image, shortcut or
        /// display style does not reach items already built, whereas Infragistics updates the tool
        /// wherever it shows.
        /// </summary>
        public string Caption { get => _caption; set { _caption = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool Visible { get => _visible; set { _visible = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public AppearancesHolder AppearancesSmall { get; } = new AppearancesHolder();
        public AppearancesHolder AppearancesLarge { get; } = new AppearancesHolder();
        public Shortcut Shortcut { get; set; }
        public ToolDisplayStyle DisplayStyle { get; set; }
        public string CustomizerCaption { get; set; }
    }

    /// <summary>Properties of one placement of a tool.</summary>
    public class InstanceProps
    {
        public AppearancesHolder AppearancesSmall { get; } = new AppearancesHolder();
        public bool IsFirstInGroup { get; set; }
    }

    public abstract class ToolBase
    {
        private readonly SharedProps _sharedProps = new SharedProps();

        protected ToolBase(string key) { Key = key; }

        public string Key { get; }
        public InstanceProps InstanceProps { get; } = new InstanceProps();
        public SharedProps SharedPropsInternal => _sharedProps;

        /// <summary>The shared properties of the manager's tool of this key (this tool's own until
        /// it is in a manager).</summary>
        public SharedProps SharedProps => Root?._sharedProps ?? _sharedProps;

        internal UltraToolbarsManager ToolbarsManager => Collection?.Manager;
        internal ToolsCollection Collection { get; set; }
        internal ToolBase Root => ToolbarsManager != null && ToolbarsManager.Tools.Exists(Key) ? ToolbarsManager.Tools[Key] : null;
    }

    public class ButtonTool : ToolBase { public ButtonTool(string key) : base(key) { } }
    public class LabelTool : ToolBase { public LabelTool(string key) : base(key) { } }

    public class PopupMenuTool : ToolBase
    {
        public PopupMenuTool(string key) : base(key) { Tools = new ToolsCollection(() => ToolbarsManager); }
        public ToolsCollection Tools { get; }
    }

    public class ToolsCollection : IEnumerable<ToolBase>
    {
        private readonly List<ToolBase> _tools = new List<ToolBase>();
        private readonly Func<UltraToolbarsManager> _manager;

        internal ToolsCollection(Func<UltraToolbarsManager> manager) { _manager = manager; }

        internal UltraToolbarsManager Manager => _manager();
        internal int Count => _tools.Count;

        public ToolBase this[string key]
        {
            get
            {
                var t = _tools.FirstOrDefault(x => x.Key == key);
                if (t == null) throw new ArgumentException("Key not found: " + key, nameof(key));
                return t;
            }
        }

        public bool Exists(string key) { return _tools.Any(x => x.Key == key); }

        public void AddRange(ToolBase[] tools)
        {
            foreach (var t in tools) { t.Collection = this; _tools.Add(t); }
        }

        public IEnumerator<ToolBase> GetEnumerator() { return _tools.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class ToolbarSettings
    {
        /// <summary>
        /// These settings are only stored: no strip reads them, while Infragistics applies them to
        /// the toolbar's tools.
        /// </summary>
        public DefaultableBoolean AllowCustomize { get; set; }
        public ToolDisplayStyle ToolDisplayStyle { get; set; }
        public DefaultableBoolean UseLargeImages { get; set; }
    }

    public class UltraToolbar
    {
        public UltraToolbar(string key)
        {
            Key = key;
            NonInheritedTools = new ToolsCollection(() => Manager);
        }

        public string Key { get; }
        public string Text { get; set; }
        public int DockedColumn { get; set; }
        public int DockedRow { get; set; }
        public DockedPosition DockedPosition { get; set; }
        public Point FloatingLocation { get; set; }
        public Size FloatingSize { get; set; }
        public bool IsMainMenuBar { get; set; }
        public ToolsCollection NonInheritedTools { get; }
        public ToolbarSettings Settings { get; } = new ToolbarSettings();
        internal UltraToolbarsManager Manager { get; set; }
    }

    public class ToolbarsCollection : IEnumerable<UltraToolbar>
    {
        private readonly List<UltraToolbar> _toolbars = new List<UltraToolbar>();
        private readonly UltraToolbarsManager _manager;

        internal ToolbarsCollection(UltraToolbarsManager manager) { _manager = manager; }

        public void AddRange(UltraToolbar[] toolbars)
        {
            foreach (var t in toolbars) { t.Manager = _manager; _toolbars.Add(t); }
        }

        public IEnumerator<UltraToolbar> GetEnumerator() { return _toolbars.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class MenuSettings
    {
        public Appearance ToolAppearance { get; set; } = new Appearance();
    }

    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(ToolBase tool) { Tool = tool; }
        public ToolBase Tool { get; }
    }

    public class BeforeToolbarListDropdownEventArgs : CancelEventArgs { }

    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);
    public delegate void BeforeToolbarListDropdownEventHandler(object sender, BeforeToolbarListDropdownEventArgs e);

    /// <summary>Holds the tools and toolbars; its dock areas and context menus show them once the
    /// designer's EndInit has run.</summary>
    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        private readonly List<UltraToolbarsDockArea> _areas = new List<UltraToolbarsDockArea>();
        private readonly Dictionary<Control, string> _contextMenus = new Dictionary<Control, string>();
        private bool _initializing;

        public UltraToolbarsManager() { Tools = new ToolsCollection(() => this); Toolbars = new ToolbarsCollection(this); }
        public UltraToolbarsManager(IContainer container) : this() { container?.Add(this); }

        public ToolsCollection Tools { get; }
        public ToolbarsCollection Toolbars { get; }
        /// <summary>
        /// Appearance and MenuSettings.ToolAppearance are stored, but no strip or menu here uses
        /// them, while Infragistics styles its toolbars and menus by them.
        /// </summary>
        public Appearance Appearance { get; set; } = new Appearance();
        public MenuSettings MenuSettings { get; } = new MenuSettings();
        public Control DockWithinContainer { get; set; }
        public int DesignerFlags { get; set; }
        public bool LockToolbars { get; set; }
        public int ShowFullMenusDelay { get; set; }
        public string SettingsKey { get; set; }

        public event ToolClickEventHandler ToolClick;
        /// <summary>The strips have no toolbar list to drop down, so this never fires.</summary>
        public event BeforeToolbarListDropdownEventHandler BeforeToolbarListDropdown { add { } remove { } }

        /// <summary>Gives the control a context menu made of the popup tool of that key.</summary>
        public void SetContextMenuUltra(Control control, string key)
        {
            _contextMenus[control] = key;
            if (!_initializing) ShowContextMenu(control, key);
        }

        void ISupportInitialize.BeginInit() { _initializing = true; }

        void ISupportInitialize.EndInit()
        {
            _initializing = false;
            foreach (var area in _areas) area.Rebuild();
            foreach (var kv in _contextMenus) ShowContextMenu(kv.Key, kv.Value);
        }

        internal void Register(UltraToolbarsDockArea area)
        {
            if (!_areas.Contains(area)) _areas.Add(area);
            if (!_initializing) area.Rebuild();
        }

        internal void OnToolClick(ToolBase tool) { ToolClick?.Invoke(this, new ToolClickEventArgs(tool)); }

        private void ShowContextMenu(Control control, string key)
        {
            if (!Tools.Exists(key) || !(Tools[key] is PopupMenuTool popup)) return;
            var menu = new ContextMenuStrip();
            foreach (var item in MenuItems(popup)) menu.Items.Add(item);
            control.ContextMenuStrip = menu;
        }

        /// <summary>Menu items for the tools of a popup (its own, else those of the manager's popup of that key).</summary>
        internal IEnumerable<ToolStripItem> MenuItems(PopupMenuTool popup)
        {
            var tools = popup.Tools.Count > 0 ? popup.Tools : (popup.Root as PopupMenuTool)?.Tools ?? popup.Tools;
            foreach (var tool in tools)
            {
                if (tool.InstanceProps.IsFirstInGroup) yield return new ToolStripSeparator();
                yield return Item(tool, true);
            }
        }

        internal ToolStripItem Item(ToolBase tool, bool inMenu)
        {
            ToolStripItem item;
            if (tool is PopupMenuTool popup)
            {
                var drop = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
                foreach (var child in MenuItems(popup)) drop.DropDownItems.Add(child);
                item = drop;
            }
            else if (tool is LabelTool) item = new ToolStripLabel();
            else
            {
                item = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
                item.Click += (s, e) => OnToolClick(tool);
            }
            var props = tool.SharedProps;
            void Show()
            {
                item.Text = props.Caption ?? tool.Key;
                item.Visible = props.Visible;
                var image = (tool.InstanceProps.AppearancesSmall.Appearance.Image ?? props.AppearancesSmall.Appearance.Image) as Image;
                if (image != null) item.Image = image;
                item.DisplayStyle = props.DisplayStyle == ToolDisplayStyle.TextOnlyAlways || image == null
                    ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
                // A shortcut takes effect only through a menu item, so a tool placed only as a
                // toolbar button gets no shortcut, unlike Infragistics, which handles the shortcut
                // for the tool itself.
                if (item is ToolStripMenuItem mi && props.Shortcut != Shortcut.None) mi.ShortcutKeys = (Keys)props.Shortcut;
            }
            Show();
            props.Changed += (s, e) => Show();
            return item;
        }
    }

    /// <summary>An edge of the container where the manager's toolbars of that position show.</summary>
    public class UltraToolbarsDockArea : Panel
    {
        private UltraToolbarsManager _manager;
        private DockedPosition _position;

        public UltraToolbarsManager ToolbarsManager
        {
            get => _manager;
            set { _manager = value; value?.Register(this); }
        }

        public DockedPosition DockedPosition
        {
            get => _position;
            set
            {
                _position = value;
                Dock = value == DockedPosition.Top ? DockStyle.Top : value == DockedPosition.Bottom ? DockStyle.Bottom
                    : value == DockedPosition.Left ? DockStyle.Left : value == DockedPosition.Right ? DockStyle.Right : DockStyle.None;
            }
        }

        internal void Rebuild()
        {
            Controls.Clear();
            bool vertical = _position == DockedPosition.Left || _position == DockedPosition.Right;
            int size = 0;
            // Toolbars of one position stack in collection order, with the first nearest the top
            // or the left. DockedRow, DockedColumn and the floating location and size are ignored,
            // whereas Infragistics places toolbars by row and column.
            foreach (var toolbar in _manager.Toolbars.Where(t => t.DockedPosition == _position).Reverse())
            {
                ToolStrip strip = toolbar.IsMainMenuBar ? new MenuStrip() : new ToolStrip();
                strip.Dock = vertical ? DockStyle.Left : DockStyle.Top;
                if (vertical) strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                strip.GripStyle = ToolStripGripStyle.Hidden;
                foreach (var tool in toolbar.NonInheritedTools)
                {
                    if (tool.InstanceProps.IsFirstInGroup) strip.Items.Add(new ToolStripSeparator());
                    strip.Items.Add(_manager.Item(tool, toolbar.IsMainMenuBar));
                }
                Controls.Add(strip);
                size += vertical ? strip.PreferredSize.Width : strip.PreferredSize.Height;
            }
            if (vertical) Width = size; else Height = size;
        }
    }
}
