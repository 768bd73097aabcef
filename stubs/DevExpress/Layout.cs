// Stand-in for DevExpress WinForms (not the vendor's code): DevExpress.XtraLayout. A LayoutControl is
// a panel whose controls keep the places the designer gave them; when the panel is resized, the
// items that reach the right (bottom) edge of their group, or stand left of (above) fixed-size items
// that do, grow or move with it, and their controls follow. An item is at least as large as its
// control's minimum size (the items beyond it move on; scroll bars show when they no longer fit), and
// a control stands beside its caption. An item's Visibility shows or hides its control; captions,
// label items and separators are painted by the panel. Only the members the program uses.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always, Never }
    public enum LayoutMode { Regular, Flow, Table }
    public struct Padding
    {
        public Padding(int all) { Left = Top = Right = Bottom = all; }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public int All { get { return Left; } set { Left = Right = Top = Bottom = value; } }
        public static Padding Empty => new Padding(0);
    }
}

namespace DevExpress.XtraLayout
{
    public enum SizeConstraintsType { Default, SupportHorzAlignment, Custom }
    public enum TextAlignModeItem { UseParentOptions, AutoSize, CustomSize }
    public enum SimpleLabelAutoSizeMode { None, Horizontal, Vertical, Height }

    public class OptionsTableLayoutItem { public int RowIndex { get; set; } public int ColumnIndex { get; set; } public int ColumnSpan { get; set; } = 1; }
    public class RowDefinition
    {
        public RowDefinition() { }
        public RowDefinition(LayoutControlGroup group, double height, SizeType sizeType) { Height = height; SizeType = sizeType; }
        public double Height { get; set; }
        public SizeType SizeType { get; set; }
    }
    public class ColumnDefinition
    {
        public ColumnDefinition() { }
        public ColumnDefinition(LayoutControlGroup group, double width, SizeType sizeType) { Width = width; SizeType = sizeType; }
        public double Width { get; set; }
        public SizeType SizeType { get; set; }
    }
    public class DefinitionCollection<T> : List<T> { public void AddRange(T[] items) { base.AddRange(items); } }
    public class OptionsTableLayoutGroup
    {
        public DefinitionCollection<RowDefinition> RowDefinitions { get; } = new DefinitionCollection<RowDefinition>();
        public DefinitionCollection<ColumnDefinition> ColumnDefinitions { get; } = new DefinitionCollection<ColumnDefinition>();
    }
    public class OptionsPrintItem
    {
        public AppearanceObject AppearanceItem { get; } = new AppearanceObject();
        public AppearanceObject AppearanceItemControl { get; } = new AppearanceObject();
        public AppearanceObject AppearanceItemText { get; } = new AppearanceObject();
    }
    public class ItemImageOptions { public int ImageIndex { get; set; } = -1; public int PressedImageIndex { get; set; } = -1; public object Images { get; set; } public Image Image { get; set; } public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; } public System.Windows.Forms.Padding Padding { get; set; } }
    public class CaptionImageOptions { public int ImageIndex { get; set; } = -1; public Image Image { get; set; } public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; } public Utils.Padding Padding { get; set; } }
    public class BackgroundImageOptions { public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; } public Image Image { get; set; } public bool Visible { get; set; } }
    public class OptionsCustomizationForm { public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; } }
    public class OptionsFocus { }
    public class OptionsView { public bool AlwaysScrollActiveControlIntoView { get; set; } = true; }

    public class ItemCustomDrawEventArgs : EventArgs
    {
        public ItemCustomDrawEventArgs(Graphics g, Rectangle bounds, BaseLayoutItem item) { Graphics = g; Bounds = bounds; Item = item; Cache = new DevExpress.Utils.Drawing.GraphicsCache(g); }
        public Graphics Graphics { get; }
        public DevExpress.Utils.Drawing.GraphicsCache Cache { get; }
        public Rectangle Bounds { get; }
        public BaseLayoutItem Item { get; }
        public bool Handled { get; set; }
        /// <summary>
        /// DefaultDraw paints nothing in this stub, while in DevExpress it draws the item's default
        /// look, so a handler that calls it and then sets Handled leaves the item blank here.
        /// </summary>
        public void DefaultDraw() { }
    }

    public abstract class BaseLayoutItem : Component, ISupportInitialize
    {
        LayoutVisibility visibility; string text = "";
        internal Rectangle design; internal bool snapped;
        internal Rectangle now; // current bounds relative to the owning layout control's item space
        public string Name { get; set; }
        public virtual string Text { get { return text; } set { text = value ?? ""; Owner?.Invalidate(); } }
        public string CustomizationFormText { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public int Width { get { return Size.Width; } set { Size = new Size(value, Size.Height); } }
        public int Height { get { return Size.Height; } set { Size = new Size(Size.Width, value); } }
        public Utils.Padding Padding { get; set; }
        public Utils.Padding Spacing { get; set; }
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public bool TextVisible { get; set; } = true;
        public Size TextSize { get; set; }
        public Locations TextLocation { get; set; }
        public bool Enabled { get; set; } = true;
        public event EventHandler Shown;
        internal void RaiseShown() { Shown?.Invoke(this, EventArgs.Empty); }
        public TextAlignModeItem TextAlignMode { get; set; }
        public int TextToControlDistance { get; set; } = 5;
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceItemCaptionDisabled { get; } = new AppearanceObject();
        public OptionsTableLayoutItem OptionsTableLayoutItem { get; } = new OptionsTableLayoutItem();
        public OptionsPrintItem OptionsPrint { get; } = new OptionsPrintItem();
        public ItemImageOptions ImageOptions { get; } = new ItemImageOptions();
        public bool AllowHotTrack { get; set; }
        public bool AllowHide { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool StartNewLine { get; set; }
        public bool ContentVisible { get; set; } = true;
        public object Tag { get; set; }
        public LayoutControlGroup Parent { get; internal set; }
        public LayoutControl Owner => Parent?.Owner ?? (this as LayoutControlGroup)?.owner;
        public virtual LayoutVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; ApplyVisibility(); Owner?.Invalidate(); }
        }
        internal bool IsShown => visibility != LayoutVisibility.Never && (Parent == null || Parent.IsShown);
        internal virtual void ApplyVisibility() { }
        internal void Snapshot() { design = new Rectangle(Location, Size); now = design; snapped = true; }
        public void BeginInit() { }
        public void EndInit() { }
        public override string ToString() => Text;
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        Control control;
        internal Rectangle controlDesign;
        public Control Control
        {
            get { return control; }
            set { control = value; var o = Owner; if (value != null && o != null && value.Parent == null) o.Controls.Add(value); }
        }
        public LayoutControlItem() { Padding = new Utils.Padding(2); }
        public ContentAlignment ControlAlignment { get; set; }
        public HorzAlignment ContentHorzAlignment { get; set; }
        public VertAlignment ContentVertAlignment { get; set; }
        internal override void ApplyVisibility() { if (control != null && (Owner == null || Owner.initialized)) control.Visible = IsShown; }
    }
    public class EmptySpaceItem : BaseLayoutItem { public EmptySpaceItem() { TextVisible = false; } }
    public class SimpleLabelItem : BaseLayoutItem
    {
        public SimpleLabelAutoSizeMode AutoSizeMode { get; set; }
    }
    public class SimpleSeparator : BaseLayoutItem { public SimpleSeparator() { TextVisible = false; } }

    public class LayoutGroupItemCollection : Collection<BaseLayoutItem>
    {
        readonly LayoutControlGroup group;
        internal LayoutGroupItemCollection(LayoutControlGroup group) { this.group = group; }
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, BaseLayoutItem item) { item.Parent = group; base.InsertItem(index, item); group.Owner?.ItemsChanged(); }
        protected override void RemoveItem(int index) { this[index].Parent = null; base.RemoveItem(index); group.Owner?.ItemsChanged(); }
    }

    public class LayoutGroup : BaseLayoutItem { }
    public class LayoutControlGroup : LayoutGroup
    {
        internal LayoutControl owner;
        public LayoutControlGroup() { Items = new LayoutGroupItemCollection(this); }
        public LayoutGroupItemCollection Items { get; }
        public bool GroupBordersVisible { get; set; } = true;
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public bool AllowCustomizeChildren { get; set; } = true;
        public LayoutMode LayoutMode { get; set; }
        public OptionsTableLayoutGroup OptionsTableLayoutGroup { get; } = new OptionsTableLayoutGroup();
        public AppearanceObject AppearanceGroup { get; } = new AppearanceObject();
        public BackgroundImageOptions BackgroundImageOptions { get; } = new BackgroundImageOptions();
        public CaptionImageOptions CaptionImageOptions { get; } = new CaptionImageOptions();
        public bool Expanded { get; set; } = true;
        public LayoutControlItem AddItem(string text, Control control)
        {
            var item = new LayoutControlItem { Text = text, Control = control };
            if (control != null) { item.Size = control.Size; item.Location = new Point(0, Items.Sum(i => i.Size.Height)); }
            Items.Add(item);
            return item;
        }
        public LayoutControlItem AddItem() => AddItem("", null);
        public BaseLayoutItem AddItem(BaseLayoutItem item) { Items.Add(item); return item; }
        public LayoutControlGroup AddGroup(string text) { var g = new LayoutControlGroup { Text = text }; Items.Add(g); return g; }
        public LayoutControlGroup AddGroup() => AddGroup("");
        internal IEnumerable<BaseLayoutItem> AllItems() { foreach (var i in Items) { yield return i; if (i is LayoutControlGroup g) foreach (var c in g.AllItems()) yield return c; } }
        internal override void ApplyVisibility() { foreach (var i in Items) i.ApplyVisibility(); }
    }

    public class LayoutControl : Panel, ISupportInitialize, IStyleController
    {
        LayoutControlGroup root;
        Size designSize; bool snapped; internal bool initialized = true; int updating;
        public LayoutControl() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); DoubleBuffered = true; SetStyle(ControlStyles.ResizeRedraw, true); Appearance = new AppearanceObject(); }
        public LayoutControlGroup Root
        {
            get { return root; }
            set { root = value; if (value != null) value.owner = this; snapped = false; }
        }
        bool scrollBars = true;
        public override bool AutoScroll { get { return base.AutoScroll; } set { scrollBars = value; if (!value) base.AutoScroll = false; } }
        public bool AllowCustomization { get; set; } = true;
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        public OptionsFocus OptionsFocus { get; } = new OptionsFocus();
        public OptionsView OptionsView { get; } = new OptionsView();
        public List<BaseLayoutItem> HiddenItems { get; } = new List<BaseLayoutItem>();
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public void BeginInit() { initialized = false; }
        public void EndInit()
        {
            initialized = true; Snapshot(); root?.ApplyVisibility();
            // The root group's own back colour fills the control.
            if (root != null && root.AppearanceGroup.Options.UseBackColor && root.AppearanceGroup.BackColor.A == 255) BackColor = root.AppearanceGroup.BackColor;
            PerformLayout(); Invalidate();
        }
        bool shownRaised;
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (!Visible || shownRaised || root == null) return;
            shownRaised = true;
            foreach (var i in root.AllItems().ToList()) if (i.IsShown) i.RaiseShown();
        }
        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0) updating--; if (updating == 0) { PerformLayout(); Invalidate(); } }
        /// <summary>
        /// BestFit changes nothing in this stub, while in DevExpress it resizes the layout's items
        /// to fit their contents.
        /// </summary>
        public void BestFit() { }
        public void Clear() { root?.Items.Clear(); }
        internal void ItemsChanged() { if (initialized && snapped) { snapped = false; } }
        /// <summary>Takes the designer's sizes and places as the base that resizing starts from.</summary>
        void Snapshot()
        {
            if (root == null) return;
            designSize = ClientSize;
            root.Snapshot();
            if (root.design.Size.IsEmpty) root.design.Size = designSize;
            foreach (var i in root.AllItems())
            {
                i.Snapshot();
                if (i is LayoutControlItem ci && ci.Control != null) ci.controlDesign = ci.Control.Bounds;
            }
            // As in the real control, an item's control stands beside its caption: a designer's place under the caption gives way.
            var o = Origin();
            foreach (var ci in root.AllItems().OfType<LayoutControlItem>().Where(i => i.Control != null && CaptionWidth(i) > 0))
            {
                int left = o.X + ci.design.X + ci.Spacing.Left + ci.Padding.Left + CaptionWidth(ci), right = o.X + ci.design.Right - ci.Spacing.Right - ci.Padding.Right;
                var d = ci.controlDesign;
                if (d.X < left) ci.Control.Bounds = ci.controlDesign = new Rectangle(left, d.Y, Math.Min(d.Width, right - left), d.Height);
            }
            snapped = true;
        }
        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            if (root == null || !initialized || updating > 0) return;
            if (!snapped) Snapshot();
            int dW = ClientSize.Width - designSize.Width, dH = ClientSize.Height - designSize.Height;
            var need = Arrange(root, AutoScrollPosition, dW, dH) + designSize;
            // Scroll bars show when the items need more room than the control has; a vertical one takes its width from the items.
            if (scrollBars && need.Height > ClientSize.Height) need = Arrange(root, AutoScrollPosition, dW - SystemInformation.VerticalScrollBarWidth, dH) + designSize + new Size(SystemInformation.VerticalScrollBarWidth, 0);
            bool scroll = scrollBars && (need.Width > ClientSize.Width || need.Height > ClientSize.Height);
            if (scroll != base.AutoScroll) { base.AutoScroll = scroll; base.OnLayout(levent); }
        }
        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); PerformLayout(); Invalidate(); }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (base.AutoScroll) PerformLayout(); }
        /// <summary>With AutoSize the control wants its designed size, taller by what its items' minimum heights ask beyond their designed heights.</summary>
        public override Size GetPreferredSize(Size proposedSize)
        {
            if (!AutoSize || root == null || !snapped) return base.GetPreferredSize(proposedSize);
            return new Size(designSize.Width, designSize.Height + root.AllItems().Select(i => i.MinSize.Height - i.design.Height).DefaultIfEmpty(0).Max(h => Math.Max(0, h)));
        }
        static bool GrowsVertically(BaseLayoutItem i)
        {
            if (i is LayoutControlItem ci && ci.Control != null)
            {
                var c = ci.Control;
                if (c is ButtonBase || c is Label || c is CheckEdit || c is ToggleSwitch) return false;
                if (c is BaseEdit && !(c is MemoEdit) && !(c is RadioGroup) && !(c is PictureEdit)) return false;
            }
            return !(i is SimpleLabelItem) && !(i is SimpleSeparator);
        }
        /// <summary>Shifts of the edges of a group's items along one axis: see the file comment.</summary>
        static Dictionary<int, int> EdgeShifts(IEnumerable<BaseLayoutItem> items, int size, int delta, bool horizontal)
        {
            var shifts = new Dictionary<int, int>();
            var list = items.Select(i => new { i, a = horizontal ? i.design.Left : i.design.Top, b = horizontal ? i.design.Right : i.design.Bottom }).ToList();
            var edges = list.SelectMany(x => new[] { x.a, x.b }).Distinct().OrderByDescending(e => e).ToList();
            foreach (var e in edges)
            {
                if (e >= size) { shifts[e] = delta; continue; }
                bool follows = list.Any(x => x.a == e && shifts.TryGetValue(x.b, out var s) && s == delta && !Grows(x.i, horizontal));
                shifts[e] = follows ? delta : 0;
            }
            return shifts;
        }
        static bool Grows(BaseLayoutItem i, bool horizontal)
        {
            var max = horizontal ? i.MaxSize.Width : i.MaxSize.Height;
            var size = horizontal ? i.design.Width : i.design.Height;
            if (max > 0 && max <= size) return false;
            return horizontal || GrowsVertically(i);
        }
        /// <summary>An item is at least as large as its control's minimum size asks; the edges beyond it move on.</summary>
        static void Push(List<BaseLayoutItem> items, Dictionary<int, int> shifts, bool horizontal)
        {
            foreach (var i in items.OrderBy(i => horizontal ? i.design.Right : i.design.Bottom))
            {
                if (!(i is LayoutControlItem ci) || ci.Control == null || !i.IsShown) continue;
                int a = horizontal ? i.design.Left : i.design.Top, b = horizontal ? i.design.Right : i.design.Bottom;
                int min = horizontal ? ci.Control.MinimumSize.Width : ci.Control.MinimumSize.Height;
                int need = min + (b - a) - (horizontal ? ci.controlDesign.Width : ci.controlDesign.Height) - (b + shifts[b] - a - shifts[a]);
                if (min > 0 && need > 0) foreach (var e in shifts.Keys.Where(e => e >= b).ToList()) shifts[e] += need;
            }
        }
        /// <summary>Places a group's items; returns how much the items' extent has grown beyond the designer's.</summary>
        Size Arrange(LayoutControlGroup group, Point offset, int dW, int dH)
        {
            var items = group.Items.Where(i => i.snapped).ToList();
            if (items.Count == 0) return Size.Empty;
            // The items' own extent, not the group's size, marks the edges (a group's padding is not known here).
            int right = items.Max(i => i.design.Right), bottom = items.Max(i => i.design.Bottom);
            var hs = EdgeShifts(items, right, dW, true);
            var vs = EdgeShifts(items, bottom, dH, false);
            Push(items, hs, true); Push(items, vs, false);
            foreach (var i in items)
            {
                int x1 = i.design.Left + hs[i.design.Left], x2 = i.design.Right + hs[i.design.Right];
                int y1 = i.design.Top + vs[i.design.Top], y2 = i.design.Bottom + vs[i.design.Bottom];
                int w = Math.Max(1, x2 - x1), h = Math.Max(1, y2 - y1);
                // A maximum size stops growth; it does not shrink an item below the designer's size.
                if (i.MaxSize.Width > 0 && w > Math.Max(i.MaxSize.Width, i.design.Width) && i.SizeConstraintsType == SizeConstraintsType.Custom) w = Math.Max(i.MaxSize.Width, i.design.Width);
                if (i.MaxSize.Height > 0 && h > Math.Max(i.MaxSize.Height, i.design.Height) && i.SizeConstraintsType == SizeConstraintsType.Custom) h = Math.Max(i.MaxSize.Height, i.design.Height);
                int dx = offset.X + x1 - i.design.Left, dy = offset.Y + y1 - i.design.Top;
                int dw = w - i.design.Width, dh = h - i.design.Height;
                i.now = new Rectangle(i.design.X + dx, i.design.Y + dy, w, h);
                if (i is LayoutControlGroup g) Arrange(g, new Point(dx, dy), dw, dh);
                else if (i is LayoutControlItem ci && ci.Control != null && ci.Control.Parent == this)
                {
                    var d = ci.controlDesign;
                    var r = new Rectangle(d.X + dx, d.Y + dy, Math.Max(1, d.Width + dw), Math.Max(1, d.Height + dh));
                    if (ci.Control.Bounds != r) ci.Control.Bounds = r;
                }
            }
            return new Size(hs[right], vs[bottom]);
        }
        /// <summary>Where item coordinates start in this control: found from an item whose control has a place.</summary>
        Point Origin()
        {
            if (root == null) return Point.Empty;
            var items = root.AllItems().OfType<LayoutControlItem>().Where(i => i.Control != null && i.snapped && i.Parent == root).ToList();
            // Items without a caption tell it best: a control stands just inside its item's spacing and padding, or further in when aligned.
            var plain = items.Where(i => !i.TextVisible || i.Text.Length == 0).ToList();
            if (plain.Count == 0) plain = items.Take(1).ToList();
            if (plain.Count == 0) return new Point(12, 12);
            return new Point(plain.Min(ci => ci.controlDesign.X - ci.design.X - ci.Spacing.Left - ci.Padding.Left - CaptionWidth(ci)), plain.Min(ci => ci.controlDesign.Y - ci.design.Y - ci.Spacing.Top - ci.Padding.Top));
        }
        /// <summary>The room a caption left of its control takes, with the distance to the control.</summary>
        int CaptionWidth(LayoutControlItem ci)
        {
            if (!ci.TextVisible || ci.Text.Length == 0 || ci.TextLocation == Locations.Top) return 0;
            return (ci.TextSize.Width > 0 ? ci.TextSize.Width : TextRenderer.MeasureText(ci.Text, ci.AppearanceItemCaption.Font ?? Font).Width) + ci.TextToControlDistance;
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (root == null || !snapped) return;
            var origin = Origin();
            foreach (var i in root.AllItems())
            {
                if (!i.IsShown) continue;
                var font = i.AppearanceItemCaption.Font ?? Font;
                var color = i.AppearanceItemCaption.ForeColor.IsEmpty ? ForeColor : i.AppearanceItemCaption.ForeColor;
                if (i is LayoutControlItem ci && ci.Control != null && ci.TextVisible && ci.Text.Length > 0 && ci.Control.Visible)
                {
                    var c = ci.Control.Bounds;
                    var tw = ci.TextSize.Width > 0 ? ci.TextSize.Width : TextRenderer.MeasureText(ci.Text, font).Width;
                    var th = ci.TextSize.Height > 0 ? ci.TextSize.Height : font.Height;
                    Rectangle r = ci.TextLocation == Locations.Top ? new Rectangle(c.X, c.Y - th - 2, c.Width, th) : new Rectangle(c.X - tw - ci.TextToControlDistance, c.Y, tw, c.Height);
                    TextRenderer.DrawText(e.Graphics, ci.Text, font, r, color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                }
                else if (i is SimpleLabelItem)
                {
                    var r = new Rectangle(i.now.X + origin.X + 2, i.now.Y + origin.Y, i.now.Width - 4, i.now.Height);
                    TextRenderer.DrawText(e.Graphics, i.Text, font, r, color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.WordBreak);
                }
                else if (i is SimpleSeparator)
                {
                    var r = new Rectangle(i.now.X + origin.X, i.now.Y + origin.Y, i.now.Width, i.now.Height);
                    if (r.Width >= r.Height) e.Graphics.DrawLine(SystemPens.ControlDark, r.Left, r.Top + r.Height / 2, r.Right, r.Top + r.Height / 2);
                    else e.Graphics.DrawLine(SystemPens.ControlDark, r.Left + r.Width / 2, r.Top, r.Left + r.Width / 2, r.Bottom);
                }
                else if (i is LayoutControlGroup g && g != root && g.GroupBordersVisible)
                {
                    var r = new Rectangle(i.now.X + origin.X, i.now.Y + origin.Y, i.now.Width - 1, i.now.Height - 1);
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
                    if (g.TextVisible && g.Text.Length > 0) TextRenderer.DrawText(e.Graphics, g.Text, font, new Point(r.X + 4, r.Y + 3), color);
                }
            }
        }
    }
}
