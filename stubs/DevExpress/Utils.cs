// Stand-in for DevExpress WinForms (not the vendor's code): DevExpress.Utils and the small namespaces
// around it (appearance and option holders, images, context buttons, tool tips, table and stack
// panels, skins and look-and-feel registration). Only the members the program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum Locations { Default, Left, Top, Right, Bottom }
    public enum AnchorAlignment { Default, Left, Top, Right, Bottom }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum ContextItemVisibility { Auto, Visible, Hidden }
    public enum ContextItemPosition { Default, Near, Center, Far }
    public enum ContextItemPanel { Center, Top, Bottom, Left, Right, Inner }
    public enum ToolTipAnchor { Default, Object, Cursor }
    public enum ToolTipLocation { Default, BottomLeft, BottomRight, TopLeft, TopRight }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
        public ContentAlignment ToContentAlignment()
        {
            int col = HAlignment == HorzAlignment.Center ? 1 : HAlignment == HorzAlignment.Far ? 2 : 0;
            int row = VAlignment == VertAlignment.Top ? 0 : VAlignment == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
    }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImage { get; set; }
        public bool UseLinkColor { get; set; }
    }

    /// <summary>Colours, font and text options of a part of a control. Changed tells the owner to repaint.</summary>
    public class AppearanceObject
    {
        Color backColor, foreColor, borderColor, backColor2;
        Font font;
        public event EventHandler Changed;
        void Raise() { Changed?.Invoke(this, EventArgs.Empty); }
        public Color BackColor { get { return backColor; } set { backColor = value; Raise(); } }
        public Color BackColor2 { get { return backColor2; } set { backColor2 = value; Raise(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; Raise(); } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; Raise(); } }
        public Font Font { get { return font; } set { font = value; Raise(); } }
        public FontStyle FontStyleDelta { get; set; }
        public Color LinkColor { get; set; }
        public Image Image { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        public void Assign(AppearanceObject source)
        {
            if (source == null) return;
            // Copies only the back, fore and border colours and the font, then raises Changed;
            // BackColor2, FontStyleDelta, Image, Options and TextOptions keep their old values,
            // whereas DevExpress's Assign copies the whole appearance.
            backColor = source.backColor; foreColor = source.foreColor; borderColor = source.borderColor; font = source.font;
            Raise();
        }
        /// <summary>Copies the colours and font that were set onto a WinForms control.</summary>
        public void ApplyTo(Control c)
        {
            if (c == null) return;
            if (!backColor.IsEmpty) { try { c.BackColor = backColor; } catch (ArgumentException) { } }
            if (!foreColor.IsEmpty) c.ForeColor = foreColor;
            if (font != null) c.Font = font;
        }
        public override string ToString() { return ""; }
    }

    public class SerializableAppearanceObject : AppearanceObject { }

    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public string GetDisplayText(object value)
        {
            if (value == null || value == DBNull.Value) return "";
            if (FormatType != FormatType.None && !string.IsNullOrEmpty(FormatString) && value is IFormattable f)
                return f.ToString(FormatString.StartsWith("{") ? FormatString.Trim('{', '}').Split(':')[1] : FormatString, null);
            return value.ToString();
        }
    }

    public class KeyShortcut
    {
        public KeyShortcut() { }
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
        public static KeyShortcut Empty { get; } = new KeyShortcut();
    }

    /// <summary>A list of images with the names they were added under.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }
        public Size ImageSize { get; set; } = new Size(16, 16);
        public ImageCollectionStreamer ImageStream { get; set; }
        public ImageList Images { get; } = new ImageList();
        /// <summary>
        /// The name is ignored here, so no image can later be looked up by key; DevExpress's image
        /// list records it as the image's key name.
        /// </summary>
        public class ImageList : List<Image> { public void SetKeyName(int index, string name) { } }
        public void BeginInit() { }
        public void EndInit() { }
    }
    public class ImageCollectionStreamer { public ImageCollectionStreamer() { } public ImageCollectionStreamer(object owner) { } }

    public class SvgImageCollection : Component, ISupportInitialize, IEnumerable<Svg.SvgImage>
    {
        readonly Dictionary<string, Svg.SvgImage> byName = new Dictionary<string, Svg.SvgImage>();
        readonly List<Svg.SvgImage> list = new List<Svg.SvgImage>();
        public SvgImageCollection() { }
        public SvgImageCollection(IContainer container) { container?.Add(this); }
        public Size ImageSize { get; set; } = new Size(16, 16);
        public void Add(string name, Svg.SvgImage image) { byName[name] = image; list.Add(image); }
        /// <summary>A built-in image path: no image is shipped, an empty one stands in.</summary>
        public void Add(string name, string uri) { Add(name, new Svg.SvgImage()); }
        public Svg.SvgImage this[int index] => list[index];
        public Svg.SvgImage this[string name] => byName.TryGetValue(name, out var i) ? i : null;
        public int Count => list.Count;
        public void BeginInit() { }
        public void EndInit() { }
        public IEnumerator<Svg.SvgImage> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class DXMouseEventArgs : MouseEventArgs
    {
        public DXMouseEventArgs(MouseButtons buttons, int clicks, int x, int y, int delta) : base(buttons, clicks, x, y, delta) { }
        public bool Handled { get; set; }
        public static DXMouseEventArgs GetMouseArgs(MouseEventArgs e) => e as DXMouseEventArgs ?? new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
    }

    // ----- context buttons (shown on accordion elements and list items) -----
    public class ContextItem
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public bool Enabled { get; set; } = true;
        public ContextItemVisibility Visibility { get; set; }
        public ContextItemAlignmentOptions AlignmentOptions { get; } = new ContextItemAlignmentOptions();
        public ContextItemImageOptionsCollection ImageOptionsCollection { get; private set; } = new ContextItemImageOptionsCollection();
        public AppearanceObject AppearanceNormal { get; private set; } = new AppearanceObject();
        public AppearanceObject AppearanceHover { get; private set; } = new AppearanceObject();
        public Size Size { get; set; }
        public Guid Id { get; set; }
        public Padding Padding { get; set; }
        public DefaultBoolean AllowHtmlText { get; set; }
        public ContextItem AnchorElement { get; set; }
        public AnchorAlignment AnchorAlignment { get; set; }
        public int AnchorIndent { get; set; }
        public Point AnchorOffset { get; set; }
        public Guid AnchorElementId { get; set; }
        public int MaxHeight { get; set; }
        public void BeginUpdate() { }
        public void EndUpdate() { }
        public event ContextItemClickEventHandler Click;
        internal void RaiseClick(ContextItemClickEventArgs e) { Click?.Invoke(this, e); }
        internal ContextItem Clone()
        {
            var c = (ContextItem)MemberwiseClone();
            c.AppearanceNormal = new AppearanceObject(); c.AppearanceNormal.Assign(AppearanceNormal);
            c.AppearanceHover = new AppearanceObject(); c.AppearanceHover.Assign(AppearanceHover);
            var n = ImageOptionsCollection.ItemNormal;
            c.ImageOptionsCollection = new ContextItemImageOptionsCollection();
            c.ImageOptionsCollection.ItemNormal.SvgImage = n.SvgImage; c.ImageOptionsCollection.ItemNormal.SvgImageSize = n.SvgImageSize; c.ImageOptionsCollection.ItemNormal.Image = n.Image;
            return c;
        }
        internal string PlainCaption => System.Text.RegularExpressions.Regex.Replace(Caption ?? "", "<[^>]*>", "").Trim();
    }
    public class ContextItemAlignmentOptions { public ContextItemPanel Panel { get; set; } public ContextItemPosition Position { get; set; } }
    public class ContextItemImageOptions { public Svg.SvgImage SvgImage { get; set; } public Size SvgImageSize { get; set; } public Image Image { get; set; } }
    public class ContextItemImageOptionsCollection
    {
        public ContextItemImageOptions ItemNormal { get; } = new ContextItemImageOptions();
    }
    public class SimpleContextButton : ContextItem { }
    public class ContextItemCollection : List<ContextItem> { public void AddRange(ContextItem[] items) { base.AddRange(items); } }
    public class ContextItemCollectionOptions { public bool ShowToolTips { get; set; } public Cursor ItemCursor { get; set; } public Cursor PanelCursor { get; set; } }
    public class ContextItemClickEventArgs : EventArgs
    {
        public ContextItemClickEventArgs(ContextItem item, object dataItem) { Item = item; DataItem = dataItem; }
        public ContextItem Item { get; }
        public object DataItem { get; }
        public Rectangle ItemBounds { get; set; }
        public Point ScreenPoint { get; set; }
    }
    public delegate void ContextItemClickEventHandler(object sender, ContextItemClickEventArgs e);

    // ----- tool tips -----
    public class ToolTipControlInfo
    {
        public ToolTipControlInfo() { }
        public ToolTipControlInfo(object obj, string text) { Object = obj; Text = text; }
        public ToolTipControlInfo(object obj, string text, string title) : this(obj, text) { Title = title; }
        public object Object { get; set; }
        public string Text { get; set; }
        public string Title { get; set; }
        public ToolTipAnchor ToolTipAnchor { get; set; }
    }
    public class ToolTipControllerGetActiveObjectInfoEventArgs : EventArgs
    {
        public ToolTipControllerGetActiveObjectInfoEventArgs(Control control, object selectedObject, ToolTipControlInfo info, Point controlMousePosition)
        { SelectedControl = control; SelectedObject = selectedObject; Info = info; ControlMousePosition = controlMousePosition; }
        public Control SelectedControl { get; }
        public object SelectedObject { get; }
        public ToolTipControlInfo Info { get; set; }
        public Point ControlMousePosition { get; }
    }
    public delegate void ToolTipControllerGetActiveObjectInfoEventHandler(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e);
    /// <summary>Shows tool tips through a WinForms ToolTip for the controls whose ToolTipController it is.</summary>
    public class ToolTipController : Component
    {
        public ToolTipController() { }
        public ToolTipController(IContainer container) { container?.Add(this); }
        public event ToolTipControllerGetActiveObjectInfoEventHandler GetActiveObjectInfo;
        public ToolTipAnchor ToolTipAnchor { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public int AutoPopDelay { get; set; } = 5000;
        public bool AllowHtmlText { get; set; }
        public bool Rounded { get; set; }
    }
}

namespace DevExpress.Utils.Svg
{
    /// <summary>An SVG image kept as its bytes. Nothing here draws SVG: Render gives a blank bitmap of the asked size.</summary>
    [Serializable]
    public class SvgImage
    {
        public SvgImage() { Data = new byte[0]; }
        public SvgImage(Stream stream)
        {
            using (var ms = new MemoryStream()) { stream.CopyTo(ms); Data = ms.ToArray(); }
        }
        public byte[] Data { get; }
        /// <summary>
        /// These start at 16 whatever the SVG bytes hold, while DevExpress's SvgImage takes its
        /// width and height from the parsed document.
        /// </summary>
        public double Width { get; set; } = 16;
        public double Height { get; set; } = 16;
        public static implicit operator SvgImage(byte[] data) => data == null ? null : new SvgImage(new MemoryStream(data));
        public static SvgImage FromStream(Stream stream) => new SvgImage(stream);
        public static SvgImage FromFile(string path) { using (var s = File.OpenRead(path)) return new SvgImage(s); }
        public Image Render(Size size)
        {
            return new Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height));
        }
    }
}

namespace DevExpress.Utils.Drawing
{
    public enum ObjectState { Normal = 0, Hot = 1, Pressed = 2, Disabled = 4, Selected = 8 }
    public class ObjectInfoArgs { public GraphicsCache Cache { get; set; } public Rectangle Bounds { get; set; } public ObjectState State { get; set; } }
    public class OpenCloseButtonInfoArgs : ObjectInfoArgs
    {
        public OpenCloseButtonInfoArgs(GraphicsCache cache, Rectangle bounds, bool opened, AppearanceObject appearance, ObjectState state) { Cache = cache; Bounds = bounds; Opened = opened; State = state; }
        public bool Opened { get; set; }
    }
    public class ObjectPainter { public virtual void DrawObject(object info) { } }
    public struct CornerRadius
    {
        public CornerRadius(int all) { TopLeft = TopRight = BottomLeft = BottomRight = all; }
        public int TopLeft, TopRight, BottomLeft, BottomRight;
    }
    /// <summary>Drawing surface handed to custom-draw handlers.</summary>
    public class GraphicsCache
    {
        public GraphicsCache(Graphics g) { Graphics = g; }
        public Graphics Graphics { get; }
        public SizeF CalcTextSize(string text, Font font) => Graphics.MeasureString(text ?? "", font);
        public void FillRectangle(Brush brush, Rectangle r) { Graphics.FillRectangle(brush, r); }
        public void FillRectangle(Color color, Rectangle r) { using (var b = new SolidBrush(color)) Graphics.FillRectangle(b, r); }
        public void DrawString(string text, Font font, Brush brush, Rectangle r) { Graphics.DrawString(text, font, brush, r); }
        public void DrawString(string text, Font font, Brush brush, Rectangle r, StringFormat f) { Graphics.DrawString(text, font, brush, r, f); }
        public void DrawString(string text, Font font, Brush brush, Point p, StringFormat f) { Graphics.DrawString(text, font, brush, p, f); }
        public void DrawRectangle(Pen pen, Rectangle r) { Graphics.DrawRectangle(pen, r); }
        /// <summary>
        /// Each call here makes a new brush, and GetPen a new pen, that nothing disposes;
        /// DevExpress's GraphicsCache hands out cached brushes and pens that callers must not
        /// dispose.
        /// </summary>
        public Brush GetSolidBrush(Color c) => new SolidBrush(c);
        public Pen GetPen(Color c) => new Pen(c);
        public void DrawImage(Image image, Point p) { Graphics.DrawImage(image, p); }
        public void DrawImage(Image image, Rectangle r) { Graphics.DrawImage(image, r); }
        public void DrawImage(Image image, int x, int y) { Graphics.DrawImage(image, x, y); }
        /// <summary>
        /// The radius is ignored and a square-cornered rectangle is drawn, unlike DevExpress, which
        /// rounds the corners by the given radii.
        /// </summary>
        public void DrawRoundedRectangle(Pen pen, Rectangle r, CornerRadius radius) { Graphics.DrawRectangle(pen, r); }
    }
}

namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
        public DXMenuItem() { }
        public DXMenuItem(string caption) { Caption = caption; }
        public DXMenuItem(string caption, EventHandler click) { Caption = caption; Click += click; }
        public DXMenuItem(string caption, EventHandler click, Image image) : this(caption, click) { Image = image; }
        public string Caption { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public event EventHandler Click;
        public ImageOptionsHolder ImageOptions { get; } = new ImageOptionsHolder();
        internal ToolStripItem ToToolStrip()
        {
            var t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Visible = Visible, Tag = Tag };
            t.Click += (s, e) => Click?.Invoke(this, e);
            if (this is DXSubMenuItem sub) foreach (var i in sub.Items) t.DropDownItems.Add(i.ToToolStrip());
            return t;
        }
    }
    public class ImageOptionsHolder { public Image Image { get; set; } public Svg.SvgImage SvgImage { get; set; } public Size SvgImageSize { get; set; } }
    public class DXSubMenuItem : DXMenuItem
    {
        public DXSubMenuItem() { }
        public DXSubMenuItem(string caption) : base(caption) { }
        public List<DXMenuItem> Items { get; } = new List<DXMenuItem>();
        public DXMenuItem Find(object tag) => Items.Find(i => Equals(i.Tag, tag));
    }
    public class DXPopupMenu : DXSubMenuItem
    {
        public void ShowPopup(Control control, Point p)
        {
            var m = new ContextMenuStrip();
            foreach (var i in Items) m.Items.Add(i.ToToolStrip());
            m.Show(control, p);
        }
    }
}

namespace DevExpress.Utils.Win
{
    public interface IPopupControl
    {
        Control PopupWindow { get; }
    }
}

namespace DevExpress.Utils.Layout
{
    public enum TablePanelEntityStyle { Absolute, Relative, AutoSize }
    public enum StackPanelLayoutDirection { LeftToRight, RightToLeft, TopDown, BottomUp }

    public class TablePanelEntity
    {
        internal TablePanel Owner;
        TablePanelEntityStyle style; float size; bool visible = true;
        public TablePanelEntity(TablePanelEntityStyle style, float size) { this.style = style; this.size = size; }
        public TablePanelEntityStyle Style { get { return style; } set { style = value; Owner?.Sync(); } }
        public bool Visible { get { return visible; } set { visible = value; Owner?.Sync(); } }
        internal float SizeValue { get { return size; } set { size = value; Owner?.Sync(); } }
        internal SizeType SizeType => style == TablePanelEntityStyle.Absolute ? SizeType.Absolute : style == TablePanelEntityStyle.Relative ? SizeType.Percent : SizeType.AutoSize;
    }
    public class TablePanelRow : TablePanelEntity
    {
        public TablePanelRow() : base(TablePanelEntityStyle.Relative, 1) { }
        public TablePanelRow(TablePanelEntityStyle style, float height) : base(style, height) { }
        public float Height { get { return SizeValue; } set { SizeValue = value; } }
    }
    public class TablePanelColumn : TablePanelEntity
    {
        public TablePanelColumn() : base(TablePanelEntityStyle.Relative, 1) { }
        public TablePanelColumn(TablePanelEntityStyle style, float width) : base(style, width) { }
        public float Width { get { return SizeValue; } set { SizeValue = value; } }
    }
    public class TablePanelEntityCollection<T> : Collection<T> where T : TablePanelEntity
    {
        readonly TablePanel owner;
        internal TablePanelEntityCollection(TablePanel owner) { this.owner = owner; }
        public void AddRange(T[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, T item) { item.Owner = owner; base.InsertItem(index, item); owner.Sync(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); owner.Sync(); }
        protected override void ClearItems() { base.ClearItems(); owner.Sync(); }
        protected override void SetItem(int index, T item) { item.Owner = owner; base.SetItem(index, item); owner.Sync(); }
    }
    /// <summary>A grid of rows and columns, laid out by a WinForms TableLayoutPanel; a row holding a docked control is sized by it.</summary>
    public class TablePanel : TableLayoutPanel, ISupportInitialize
    {
        public TablePanel()
        {
            Rows = new TablePanelEntityCollection<TablePanelRow>(this);
            Columns = new TablePanelEntityCollection<TablePanelColumn>(this);
        }
        public TablePanelEntityCollection<TablePanelRow> Rows { get; }
        public TablePanelEntityCollection<TablePanelColumn> Columns { get; }
        public bool ShowGrid { get; set; }
        public bool AlwaysScrollActiveControlIntoView { get; set; }
        /// <summary>Scrolling by the scroll bar, with DevExpress's event arguments.</summary>
        public new event XtraEditors.XtraScrollEventHandler Scroll;
        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); Scroll?.Invoke(this, new XtraEditors.XtraScrollEventArgs(se.Type, se.OldValue, se.NewValue, se.ScrollOrientation)); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        internal void Sync()
        {
            if (Rows == null || Columns == null) return;
            SuspendLayout();
            RowStyles.Clear(); ColumnStyles.Clear();
            RowCount = Math.Max(1, Rows.Count); ColumnCount = Math.Max(1, Columns.Count);
            for (int i = 0; i < Rows.Count; i++)
            {
                var r = Rows[i];
                // A row holding a docked control takes the height that control had when it was added
                // (docked to its top or bottom) or the panel's height (the panel's only control, docked
                // to fill it); a control filling one cell among others keeps the row's own height.
                var docked = r.SizeType == SizeType.Absolute ? Controls.Cast<Control>().FirstOrDefault(c => c.Dock != DockStyle.None && GetRow(c) == i && heights.ContainsKey(c) && (c.Dock != DockStyle.Fill || Controls.Count == 1)) : null;
                float height = docked == null ? (r.SizeType == SizeType.Percent ? r.Height * 100 : r.Height) : (docked.Dock == DockStyle.Fill ? ClientSize.Height : heights[docked]) + docked.Margin.Vertical;
                RowStyles.Add(new RowStyle(r.SizeType, r.Visible ? height : 0));
            }
            foreach (var c in Columns) ColumnStyles.Add(new ColumnStyle(c.SizeType, c.Visible ? (c.SizeType == SizeType.Percent ? c.Width * 100 : c.Width) : 0));
            ResumeLayout();
        }
        public void SetRow(Control control, int row) { base.SetRow(control, row); Sync(); }
        readonly Dictionary<Control, int> heights = new Dictionary<Control, int>();
        protected override Control.ControlCollection CreateControlsInstance() => new Cells(this);
        /// <summary>Notes each control's own height before the table first sizes it to its cell.</summary>
        class Cells : TableLayoutControlCollection
        {
            public Cells(TablePanel owner) : base(owner) { }
            public override void Add(Control value)
            {
                var owner = (TablePanel)Container;
                if (value != null) owner.heights[value] = value.Height;
                base.Add(value);
            }
            public override void Remove(Control value) { ((TablePanel)Container).heights.Remove(value); base.Remove(value); }
        }
        public void SetColumn(Control control, int column) { base.SetColumn(control, column); }
        public void BeginInit() { }
        public void EndInit() { Sync(); }
    }
    /// <summary>Controls in one row or column (no wrapping), laid out by a WinForms FlowLayoutPanel.</summary>
    public class StackPanel : FlowLayoutPanel, ISupportInitialize
    {
        public StackPanel() { WrapContents = false; Appearance = new AppearanceObject(); Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; }
        StackPanelLayoutDirection direction;
        public StackPanelLayoutDirection LayoutDirection
        {
            get { return direction; }
            set
            {
                direction = value;
                FlowDirection = value == StackPanelLayoutDirection.RightToLeft ? FlowDirection.RightToLeft : value == StackPanelLayoutDirection.TopDown ? FlowDirection.TopDown : value == StackPanelLayoutDirection.BottomUp ? FlowDirection.BottomUp : FlowDirection.LeftToRight;
            }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, WindowsXP, Skin }
    /// <summary>Skin choice of a control. Skins are not drawn here: the values are kept, nothing more.</summary>
    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public bool UseWindowsXPTheme { get; set; }
        public string SkinName { get; set; } = "";
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
        /// <summary>
        /// The palette name is dropped and only the skin name is kept, whereas DevExpress applies
        /// the named palette of that skin.
        /// </summary>
        public void SetSkinStyle(string skinName, string paletteName) { SkinName = skinName; }
        public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel) { Style = style; UseWindowsXPTheme = useWindowsXPTheme; UseDefaultLookAndFeel = useDefaultLookAndFeel; }
        public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel, string skinName) { SetStyle(style, useWindowsXPTheme, useDefaultLookAndFeel); SkinName = skinName; }
    }
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container?.Add(this); }
        public UserLookAndFeel LookAndFeel => UserLookAndFeel.Default;
    }
}

namespace DevExpress.Skins
{
    /// <summary>Keeps the assemblies said to hold skins. No skin is drawn.</summary>
    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();
        public List<System.Reflection.Assembly> Assemblies { get; } = new List<System.Reflection.Assembly>();
        public void RegisterAssembly(System.Reflection.Assembly assembly) { if (!Assemblies.Contains(assembly)) Assemblies.Add(assembly); }
    }
}

namespace DevExpress.UserSkins
{
    /// <summary>The extra skin set: registering it has nothing to do here.</summary>
    public static class BonusSkins
    {
        public static bool Registered { get; private set; }
        public static void Register() { Registered = true; }
    }
}

namespace DevExpress.ExpressApp
{
    public enum FrameworkSettingsCompatibilityMode { Latest, v20_1 }
    public static class FrameworkSettings
    {
        public static FrameworkSettingsCompatibilityMode DefaultSettingsCompatibilityMode { get; set; }
    }
}

namespace DevExpress.Data
{
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum ColumnSortOrder { None, Ascending, Descending }
    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs() { }
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
    public class RowDeletingEventArgs : CancelEventArgs
    {
        public RowDeletingEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }
    public delegate void RowDeletingEventHandler(object sender, RowDeletingEventArgs e);
    public class RowDeletedEventArgs : EventArgs
    {
        public RowDeletedEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }
    public delegate void RowDeletedEventHandler(object sender, RowDeletedEventArgs e);
}

namespace DevExpress.Data.Filtering { public abstract class CriteriaOperator { } }
namespace DevExpress.XtraCharts { internal class NamespaceHolder { } }
namespace DevExpress.XtraEditors.Filtering.Templates { internal class NamespaceHolder { } }
