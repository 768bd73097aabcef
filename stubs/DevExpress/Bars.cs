// Stand-in for DevExpress WinForms (not the vendor's code): navigation and window parts —
// DevExpress.XtraBars (bar manager, accordion, alert windows, ribbon pages, document-view
// interfaces), DevExpress.XtraNavBar, DevExpress.XtraTab and DevExpress.XtraSplashScreen.
// Only the members the program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Svg;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// Keeps only the form it is attached to; unlike DevExpress's BarManager, it creates no bars,
    /// menus or bar items and docks nothing on that form.
    /// </summary>
    public class BarManager : Component
    {
        public BarManager() { }
        public BarManager(IContainer container) { container?.Add(this); }
        public Control Form { get; set; }
    }
}

namespace DevExpress.XtraBars.Docking2010.Views.WindowsUI
{
    public interface INavigationArgs { object Parameter { get; } object Tag { get; } }
    public interface ISupportNavigation
    {
        void OnNavigatedTo(INavigationArgs args);
        void OnNavigatedFrom(INavigationArgs args);
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPage : Component { public string Name { get; set; } public string Text { get; set; } public bool Visible { get; set; } = true; }
    public class RibbonPageCategory : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
    }
}

namespace DevExpress.XtraBars.Navigation
{
    public enum ElementStyle { Group, Item }
    public enum HeaderElementType { Text, Image, HeaderControl, ContextButtons, CollapseButton }
    public enum HeaderElementAlignment { Default, Left, Right }
    public enum ScrollBarMode { Default, Auto, AutoHide, Fluent, Hidden }
    public enum ShowFilterControl { Never, Always, Auto }

    public class HeaderElementInfo
    {
        public HeaderElementInfo() { }
        public HeaderElementInfo(HeaderElementType type) { Type = type; }
        public HeaderElementInfo(HeaderElementType type, HeaderElementAlignment alignment) { Type = type; Alignment = alignment; }
        public HeaderElementType Type { get; set; }
        public HeaderElementAlignment Alignment { get; set; }
    }
    public class HeaderElementInfoCollection : List<HeaderElementInfo> { public void AddRange(HeaderElementInfo[] items) { base.AddRange(items); } }
    public class AccordionContextButton : SimpleContextButton { }
    public class AccordionContentContainer : XtraScrollableControl { }

    public class AccordionElementAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }
    public class AccordionControlAppearances
    {
        public AppearanceObject AccordionControl { get; } = new AppearanceObject();
        public AccordionElementAppearance Item { get; } = new AccordionElementAppearance();
        public AccordionElementAppearance Group { get; } = new AccordionElementAppearance();
    }
    public class AccordionOptionsMinimizing { public DefaultBoolean AllowMinimizeMode { get; set; } }
    public class AccordionElementImageOptions { public SvgImage SvgImage { get; set; } public Size SvgImageSize { get; set; } public Image Image { get; set; } }

    public class AccordionControlElementCollection : Collection<AccordionControlElement>
    {
        internal Action Changed;
        internal AccordionControlElement ownerElement;
        public void AddRange(AccordionControlElement[] elements) { foreach (var e in elements) { e.ParentElement = ownerElement; base.InsertItem(Count, e); } Changed?.Invoke(); }
        protected override void InsertItem(int index, AccordionControlElement item) { item.ParentElement = ownerElement; base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
    }

    public class AccordionControlElement : Component
    {
        bool expanded; string text = ""; AccordionContentContainer content;
        internal AccordionControl owner;
        public AccordionControlElement() { Elements = new AccordionControlElementCollection { ownerElement = this }; Elements.Changed = () => owner?.Rebuild(); }
        public AccordionControlElement(ElementStyle style) : this() { Style = style; }
        public string Name { get; set; } = "";
        public string Text { get { return text; } set { text = value ?? ""; owner?.Rebuild(); } }
        public ElementStyle Style { get; set; } = ElementStyle.Group;
        public bool Expanded { get { return expanded; } set { if (expanded == value) return; expanded = value; owner?.Rebuild(); } }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
        public int Height { get; set; }
        public AccordionControlElementCollection Elements { get; }
        public AccordionControlElement ParentElement { get; internal set; }
        public ContextItemCollection ContextButtons { get; } = new ContextItemCollection();
        public AccordionElementImageOptions ImageOptions { get; } = new AccordionElementImageOptions();
        public AccordionElementAppearance Appearance { get; } = new AccordionElementAppearance();
        public HeaderElementInfoCollection HeaderTemplate { get; } = new HeaderElementInfoCollection();
        public AccordionContentContainer ContentContainer { get { return content; } set { content = value; owner?.Rebuild(); } }
        public AccordionControl AccordionControl => owner;
    }

    public class ElementClickEventArgs : EventArgs
    {
        public ElementClickEventArgs(AccordionControlElement element, MouseEventArgs mouseArgs) { Element = element; MouseButton = mouseArgs?.Button ?? MouseButtons.Left; }
        public AccordionControlElement Element { get; }
        public MouseButtons MouseButton { get; }
        public bool Handled { get; set; }
    }
    public delegate void ElementClickEventHandler(object sender, ElementClickEventArgs e);
    public class GetContentContainerEventArgs : EventArgs
    {
        public GetContentContainerEventArgs(AccordionControlElement element) { Element = element; }
        public AccordionControlElement Element { get; }
        public AccordionContentContainer ContentContainer { get; set; }
    }
    public delegate void GetContentContainerEventHandler(object sender, GetContentContainerEventArgs e);
    public class HasContentContainerEventArgs : EventArgs
    {
        public HasContentContainerEventArgs(AccordionControlElement element) { Element = element; }
        public AccordionControlElement Element { get; }
        public bool HasContentContainer { get; set; }
    }
    public delegate void HasContentContainerEventHandler(object sender, HasContentContainerEventArgs e);
    public class AccordionElementBaseViewInfo
    {
        public AccordionControlElement Element { get; internal set; }
        public Rectangle TextBounds { get; internal set; }
        public Rectangle ExpandCollapseButtonBounds { get; internal set; }
        public Rectangle HeaderBounds { get; internal set; }
    }
    public class CustomDrawElementEventArgs : EventArgs
    {
        readonly Action<CustomDrawElementEventArgs> drawBack, drawText, drawButton;
        internal CustomDrawElementEventArgs(Graphics g, AccordionElementBaseViewInfo info, Action<CustomDrawElementEventArgs> back, Action<CustomDrawElementEventArgs> text, Action<CustomDrawElementEventArgs> button)
        { Graphics = g; Cache = new Utils.Drawing.GraphicsCache(g); ObjectInfo = info; drawBack = back; drawText = text; drawButton = button; }
        public Graphics Graphics { get; }
        public Utils.Drawing.GraphicsCache Cache { get; }
        public AccordionElementBaseViewInfo ObjectInfo { get; }
        public AccordionControlElement Element => ObjectInfo.Element;
        public bool Handled { get; set; }
        public void DrawHeaderBackground() { drawBack(this); }
        public void DrawText() { drawText(this); }
        public void DrawExpandCollapseButton() { drawButton(this); }
        /// <summary>
        /// Draws nothing in this stub, unlike DevExpress, where it draws the element's context
        /// buttons; here the header draws its context-button captions itself after the
        /// CustomDrawElement event, whether or not the handler set Handled.
        /// </summary>
        public void DrawContextButtons() { }
        /// <summary>
        /// Draws nothing, unlike DevExpress, where it draws the element's image; no image from
        /// ImageOptions is ever drawn in this stub.
        /// </summary>
        public void DrawImage() { }
    }
    public delegate void CustomDrawElementEventHandler(object sender, CustomDrawElementEventArgs e);

    /// <summary>
    /// A vertical list of elements: each element is a header row (its text, and the captions of its
    /// context buttons at the right); a click on a header raises ElementClick and, for an element
    /// with content, expands it and shows its content container under the header.
    /// </summary>
    public class AccordionControl : XtraScrollableControl, ISupportInitialize
    {
        int itemHeight = 32; bool building;
        readonly List<Header> headers = new List<Header>();
        public AccordionControl()
        {
            Elements = new AccordionControlElementCollection();
            Elements.Changed = Rebuild;
            AutoScroll = true;
        }
        public AccordionControlElementCollection Elements { get; }
        public new AccordionControlAppearances Appearance { get; } = new AccordionControlAppearances();
        public int ItemHeight { get { return itemHeight; } set { itemHeight = Math.Max(16, value); Rebuild(); } }
        /// <summary>
        /// Stored and never read: the control scrolls with the standard WinForms AutoScroll set in
        /// the constructor whatever mode is chosen, unlike DevExpress, which applies the chosen
        /// scroll bar mode.
        /// </summary>
        public ScrollBarMode ScrollBarMode { get; set; }
        public ShowFilterControl ShowFilterControl { get; set; }
        public AccordionElementImageOptions ImageOptions { get; } = new AccordionElementImageOptions();
        public Control FilterControl { get; set; }
        /// <summary>
        /// AllowMinimizeMode is stored but never read; this control has no minimized state, unlike
        /// the DevExpress accordion, which can collapse to a narrow strip.
        /// </summary>
        public AccordionOptionsMinimizing OptionsMinimizing { get; } = new AccordionOptionsMinimizing();
        public object StyleController { get; set; }
        public AccordionControlElement SelectedElement { get; set; }
        public event ElementClickEventHandler ElementClick;
        public event GetContentContainerEventHandler GetContentContainer;
        public event HasContentContainerEventHandler HasContentContainer;
        public event CustomDrawElementEventHandler CustomDrawElement;
        public event ContextItemClickEventHandler ContextButtonClick;
        public void BeginInit() { building = true; }
        public void EndInit() { building = false; Rebuild(); }
        public void ExpandAll() { foreach (var e in AllElements()) e.Expanded = true; }
        public IEnumerable<AccordionControlElement> AllElements() { foreach (var e in Elements) { yield return e; foreach (var c in e.Elements) yield return c; } }

        class Header : Control
        {
            internal AccordionControlElement element; internal AccordionControl owner;
            internal readonly List<KeyValuePair<Rectangle, ContextItem>> buttons = new List<KeyValuePair<Rectangle, ContextItem>>();
            public Header() { SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true); Cursor = Cursors.Hand; }
            internal AccordionElementBaseViewInfo Info()
            {
                var btn = new Rectangle(Width - 24, (Height - 16) / 2, 16, 16);
                int textLeft = 12 + (element.ParentElement != null ? 16 : 0);
                return new AccordionElementBaseViewInfo { Element = element, HeaderBounds = ClientRectangle, ExpandCollapseButtonBounds = btn, TextBounds = new Rectangle(textLeft, 0, Math.Max(0, TextRenderer.MeasureText(element.Text, Font).Width), Height) };
            }
            protected override void OnPaint(PaintEventArgs e)
            {
                var info = Info();
                var args = new CustomDrawElementEventArgs(e.Graphics, info, a => DrawBack(a.Graphics), a => DrawText(a.Graphics, info), a => DrawButton(a.Graphics, info));
                owner.CustomDrawElement?.Invoke(owner, args);
                if (!args.Handled) { DrawBack(e.Graphics); DrawText(e.Graphics, info); DrawButton(e.Graphics, info); }
                DrawContextButtons(e.Graphics, info);
            }
            void DrawBack(Graphics g)
            {
                var c = element.Appearance.Normal.BackColor.IsEmpty ? owner.Appearance.Item.Normal.BackColor : element.Appearance.Normal.BackColor;
                using (var b = new SolidBrush(c.IsEmpty ? owner.BackColor : Color.FromArgb(255, c))) g.FillRectangle(b, ClientRectangle);
                g.DrawLine(SystemPens.ControlLight, 0, Height - 1, Width, Height - 1);
            }
            void DrawText(Graphics g, AccordionElementBaseViewInfo info)
            {
                var app = owner.Appearance.Item.Normal;
                var font = element.Appearance.Normal.Font ?? app.Font ?? Font;
                var color = !element.Appearance.Normal.ForeColor.IsEmpty ? element.Appearance.Normal.ForeColor : !app.ForeColor.IsEmpty ? app.ForeColor : ForeColor;
                TextRenderer.DrawText(g, element.Text, font, new Rectangle(info.TextBounds.X, 0, Width - info.TextBounds.X, Height), color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            }
            void DrawButton(Graphics g, AccordionElementBaseViewInfo info)
            {
                if (!owner.HasContent(element)) return;
                TextRenderer.DrawText(g, element.Expanded ? "▴" : "▾", Font, info.ExpandCollapseButtonBounds, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
            void DrawContextButtons(Graphics g, AccordionElementBaseViewInfo info)
            {
                buttons.Clear();
                int right = info.ExpandCollapseButtonBounds.Left - 8;
                foreach (var ci in element.ContextButtons.AsEnumerable().Reverse())
                {
                    if (ci.Visibility == ContextItemVisibility.Hidden) continue;
                    var cap = ci.PlainCaption;
                    if (cap.Length == 0) continue;
                    var sz = TextRenderer.MeasureText(cap, Font);
                    var r = new Rectangle(right - sz.Width - ci.Padding.Horizontal, (Height - sz.Height - ci.Padding.Vertical) / 2, sz.Width + ci.Padding.Horizontal, sz.Height + ci.Padding.Vertical);
                    if (!ci.AppearanceNormal.BackColor.IsEmpty) using (var b = new SolidBrush(Color.FromArgb(255, ci.AppearanceNormal.BackColor))) g.FillRectangle(b, r);
                    TextRenderer.DrawText(g, cap, Font, r, ci.AppearanceNormal.ForeColor.IsEmpty ? ForeColor : ci.AppearanceNormal.ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                    buttons.Add(new KeyValuePair<Rectangle, ContextItem>(r, ci));
                    right = r.Left - 6;
                }
            }
            protected override void OnMouseClick(MouseEventArgs e)
            {
                base.OnMouseClick(e);
                foreach (var b in buttons)
                {
                    if (!b.Key.Contains(e.Location)) continue;
                    if (b.Value.Enabled)
                    {
                        var args = new ContextItemClickEventArgs(b.Value, element) { ItemBounds = b.Key, ScreenPoint = PointToScreen(e.Location) };
                        b.Value.RaiseClick(args);
                        owner.ContextButtonClick?.Invoke(owner, args);
                    }
                    return;
                }
                owner.OnHeaderClick(element, e);
            }
        }

        internal bool HasContent(AccordionControlElement e)
        {
            if (e.ContentContainer != null || e.Elements.Count > 0) return true;
            if (e.Style != ElementStyle.Item) return false;
            var a = new HasContentContainerEventArgs(e);
            HasContentContainer?.Invoke(this, a);
            return a.HasContentContainer;
        }
        internal void OnHeaderClick(AccordionControlElement element, MouseEventArgs e)
        {
            var args = new ElementClickEventArgs(element, e);
            ElementClick?.Invoke(this, args);
            if (args.Handled) return;
            SelectedElement = element;
            if (!HasContent(element)) return;
            if (!element.Expanded && element.ContentContainer == null && element.Elements.Count == 0)
            {
                var g = new GetContentContainerEventArgs(element);
                GetContentContainer?.Invoke(this, g);
                if (g.ContentContainer != null) element.ContentContainer = g.ContentContainer;
            }
            element.Expanded = !element.Expanded;
        }
        /// <summary>Makes the header rows and places them, with the expanded content, top down.</summary>
        internal void Rebuild()
        {
            // Unlike DevExpress, which paints every element itself, this stub shows each visible
            // element as its own child Header control. On every change it throws away all headers
            // and detaches the content containers, then places them again from the top, so the
            // layout never holds stale rows. Between BeginInit and EndInit the building flag skips
            // this work, and EndInit rebuilds once.
            if (building || IsDisposed) return;
            SuspendLayout();
            foreach (var h in headers) { Controls.Remove(h); h.Dispose(); }
            headers.Clear();
            foreach (Control c in Controls.Cast<Control>().ToList()) if (c is AccordionContentContainer) Controls.Remove(c);
            int y = AutoScrollPosition.Y;
            int width = ClientSize.Width;
            // The filter control stands above the rows, across the top.
            if (FilterControl != null && FilterControl.Parent == this && ShowFilterControl != ShowFilterControl.Never) { FilterControl.Bounds = new Rectangle(0, y, width, FilterControl.Height); FilterControl.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top; y += FilterControl.Height; }
            foreach (var e in Elements) Place(e, ref y, width);
            ResumeLayout();
        }
        void Place(AccordionControlElement e, ref int y, int width)
        {
            e.owner = this;
            if (!e.Visible) return;
            var h = new Header { element = e, owner = this, Bounds = new Rectangle(0, y, width, e.Height > 0 ? e.Height : itemHeight), Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top, Font = Font, ForeColor = ForeColor };
            headers.Add(h); Controls.Add(h);
            y += h.Height;
            if (!e.Expanded) return;
            foreach (var c in e.Elements) Place(c, ref y, width);
            if (e.ContentContainer != null)
            {
                var cc = e.ContentContainer;
                int hgt = Math.Max(cc.MinimumSize.Height, cc.Height);
                cc.Bounds = new Rectangle(0, y, width, hgt);
                cc.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
                Controls.Add(cc);
                y += hgt;
            }
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); foreach (var h in headers) h.Invalidate(); }
    }
}

namespace DevExpress.XtraBars.Alerter
{
    public enum AlertFormLocation { TopLeft, TopRight, BottomLeft, BottomRight }
    public enum AlertButtonState { Normal, Hot, Pressed, Disabled }
    public class AlertInfo
    {
        public AlertInfo(string caption, string text) { Caption = caption; Text = text; }
        public AlertInfo(string caption, string text, Image image) : this(caption, text) { Image = image; }
        public string Caption { get; set; }
        public string Text { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
    }
    public class AlertButton
    {
        public AlertButtonState State { get; internal set; }
        public bool Down { get; private set; }
        public void SetDown(bool down) { Down = down; }
    }
    public class AlertFormButtons
    {
        public AlertButton CloseButton { get; } = new AlertButton();
        public AlertButton PinButton { get; } = new AlertButton();
    }
    /// <summary>A small window with the alert's caption and text; a click on the text raises AlertClick.</summary>
    public class AlertForm : Form
    {
        internal AlertForm(AlertControl owner, AlertInfo info)
        {
            AlertInfo = info;
            FormBorderStyle = FormBorderStyle.FixedToolWindow; ShowInTaskbar = false; TopMost = true; StartPosition = FormStartPosition.Manual;
            Size = new Size(340, 120);
            Text = info.Caption;
            // HTML-like tags are always stripped from the text and shown as plain text.
            // AllowHtmlText, AutoHeight and the appearance objects are never read, unlike
            // DevExpress, which renders the HTML markup when AllowHtmlText is set.
            var text = new Label { Dock = DockStyle.Fill, Text = System.Text.RegularExpressions.Regex.Replace(info.Text ?? "", "<[^>]*>", ""), Padding = new System.Windows.Forms.Padding(8), Cursor = Cursors.Hand };
            text.Click += (s, e) => owner.RaiseAlertClick(this);
            Controls.Add(text);
            var wa = Screen.PrimaryScreen.WorkingArea;
            // The window always opens at the top right of the primary screen, whatever
            // FormLocation says, unlike DevExpress, which places alerts by FormLocation and stacks
            // them. A BeforeFormShow handler can still move it, since Show copies the event's
            // Location back.
            Location = new Point(wa.Right - Width - 10, wa.Top + 10);
            OpacityLevel = 1;
        }
        public AlertInfo AlertInfo { get; }
        public AlertFormButtons Buttons { get; } = new AlertFormButtons();
        public double OpacityLevel { get { return Opacity; } set { Opacity = value; } }
        protected override void OnFormClosing(FormClosingEventArgs e) { if (e.CloseReason == CloseReason.UserClosing) Buttons.CloseButton.State = AlertButtonState.Pressed; base.OnFormClosing(e); }
    }
    public class AlertFormEventArgs : EventArgs
    {
        public AlertFormEventArgs(AlertForm form) { AlertForm = form; Location = form.Location; }
        public AlertForm AlertForm { get; }
        public Point Location { get; set; }
    }
    public delegate void AlertFormEventHandler(object sender, AlertFormEventArgs e);
    public class AlertFormLoadEventArgs : EventArgs
    {
        public AlertFormLoadEventArgs(AlertForm form) { AlertForm = form; }
        public AlertForm AlertForm { get; }
        public AlertFormButtons Buttons => AlertForm.Buttons;
    }
    public delegate void AlertFormLoadEventHandler(object sender, AlertFormLoadEventArgs e);
    public class AlertFormClosingEventArgs : FormClosingEventArgs
    {
        public AlertFormClosingEventArgs(AlertForm form, CloseReason reason) : base(reason, false) { AlertForm = form; }
        public AlertForm AlertForm { get; }
    }
    public delegate void AlertFormClosingEventHandler(object sender, AlertFormClosingEventArgs e);
    public class AlertClickEventArgs : EventArgs
    {
        public AlertClickEventArgs(AlertInfo info, AlertForm form) { Info = info; AlertForm = form; }
        public AlertInfo Info { get; }
        public AlertForm AlertForm { get; }
    }
    public delegate void AlertClickEventHandler(object sender, AlertClickEventArgs e);

    public class AlertControl : Component
    {
        public AlertControl() { }
        public AlertControl(IContainer container) { container?.Add(this); }
        public AlertFormLocation FormLocation { get; set; } = AlertFormLocation.BottomRight;
        public bool AllowHtmlText { get; set; }
        public bool AutoHeight { get; set; }
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceText { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHotTrackedText { get; } = new AppearanceObject();
        public List<AlertForm> AlertFormList { get; } = new List<AlertForm>();
        public event AlertClickEventHandler AlertClick;
        public event AlertFormEventHandler BeforeFormShow;
        public event AlertFormLoadEventHandler FormLoad;
        public event AlertFormClosingEventHandler FormClosing;
        internal void RaiseAlertClick(AlertForm form) { AlertClick?.Invoke(this, new AlertClickEventArgs(form.AlertInfo, form)); }
        public void Show(Form owner, string caption, string text) { Show(owner, new AlertInfo(caption, text)); }
        public void Show(Form owner, string caption, string text, Image image) { Show(owner, new AlertInfo(caption, text, image)); }
        /// <summary>
        /// The window stays open until the user or code closes it, unlike DevExpress alert windows,
        /// which fade out by themselves after a delay. Closing it removes it from AlertFormList.
        /// </summary>
        public void Show(Form owner, AlertInfo info)
        {
            var f = new AlertForm(this, info);
            FormLoad?.Invoke(this, new AlertFormLoadEventArgs(f));
            var e = new AlertFormEventArgs(f);
            BeforeFormShow?.Invoke(this, e);
            f.Location = e.Location;
            f.FormClosing += (s, a) => FormClosing?.Invoke(this, new AlertFormClosingEventArgs(f, a.CloseReason));
            f.FormClosed += (s, a) => AlertFormList.Remove(f);
            AlertFormList.Add(f);
            f.Show(owner);
        }
    }
}

namespace DevExpress.XtraNavBar
{
    public enum NavBarGroupStyle { Default, ControlContainer }
    public interface ICollectionItem { string ItemName { get; } }

    public class NavElement : Component, ICollectionItem
    {
        string caption = "";
        public NavElement() { }
        public NavElement(string caption) { this.caption = caption ?? ""; }
        public string Caption { get { return caption; } set { caption = value ?? ""; } }
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public object Tag { get; set; }
        public string ItemName => Name;
    }
    public class NavBarItem : NavElement
    {
        public NavBarItem() { }
        public NavBarItem(string caption) : base(caption) { }
        public bool Enabled { get; set; } = true;
        public event NavBarLinkEventHandler LinkClicked;
        internal void RaiseLinkClicked(NavBarItemLink link) { LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link)); }
    }
    public class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; }
        public NavBarGroup Group { get; internal set; }
        public string Caption => Item?.Caption;
        public bool Visible { get; set; } = true;
    }
    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
    }
    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

    /// <summary>Base of the nav bar's collections; CollectionChanged tells the owner to redraw.</summary>
    public abstract class Collection : CollectionBase
    {
        public event CollectionChangeEventHandler CollectionChanged;
        protected void RaiseChanged(CollectionChangeAction action, object element) { CollectionChanged?.Invoke(this, new CollectionChangeEventArgs(action, element)); }
        protected override void OnInsertComplete(int index, object value) { base.OnInsertComplete(index, value); RaiseChanged(CollectionChangeAction.Add, value); }
        protected override void OnRemoveComplete(int index, object value) { base.OnRemoveComplete(index, value); RaiseChanged(CollectionChangeAction.Remove, value); }
        protected override void OnClearComplete() { base.OnClearComplete(); RaiseChanged(CollectionChangeAction.Refresh, null); }
    }
    public class NavLinkCollection : Collection
    {
        public NavLinkCollection(NavBarGroup group) { Group = group; }
        public NavBarGroup Group { get; }
        public NavBarItemLink this[int index] => (NavBarItemLink)List[index];
        public virtual object Add(ICollectionItem item) => Insert(Count, item);
        public NavBarItemLink Add(NavBarItem item) => (NavBarItemLink)Insert(Count, item);
        public virtual object Insert(int index, ICollectionItem item)
        {
            var link = new NavBarItemLink(item as NavBarItem);
            List.Insert(index, link);
            return link;
        }
        public void AddRange(NavBarItemLink[] links) { foreach (var l in links) List.Add(l); }
        protected override void OnInsertComplete(int index, object value) { if (value is NavBarItemLink l) l.Group = Group; base.OnInsertComplete(index, value); }
    }
    public abstract class NavCollectionBase : Collection
    {
        protected NavCollectionBase(NavBarControl navBar) { NavBar = navBar; }
        public NavBarControl NavBar { get; }
        protected virtual ICollectionItem CreateItem() => null;
        public ICollectionItem this[int index] => (ICollectionItem)List[index];
        public ICollectionItem this[string name] { get { foreach (ICollectionItem i in List) if (i.ItemName == name) return i; return null; } }
        public virtual ICollectionItem Add() { var i = CreateItem(); List.Add(i); return i; }
        public void Add(ICollectionItem item) { List.Add(item); }
        public void AddRange(ICollectionItem[] items) { foreach (var i in items) List.Add(i); }
    }
    public class NavItemCollection : NavCollectionBase
    {
        public NavItemCollection(NavBarControl navBar) : base(navBar) { }
        protected override ICollectionItem CreateItem() => new NavBarItem();
        public new NavBarItem this[int index] => (NavBarItem)List[index];
        public new NavBarItem Add() => (NavBarItem)base.Add();
    }
    public class NavGroupCollection : NavCollectionBase
    {
        public NavGroupCollection(NavBarControl navBar) : base(navBar) { }
        protected override ICollectionItem CreateItem() => new NavBarGroup();
        public new NavBarGroup this[int index] => (NavBarGroup)List[index];
        public new NavBarGroup Add() => (NavBarGroup)base.Add();
        protected override void OnInsertComplete(int index, object value) { if (value is NavBarGroup g) g.NavBar = NavBar; base.OnInsertComplete(index, value); }
    }

    public class NavBarGroup : NavElement
    {
        // The field name is read by reflection in the program (CompanyGroup): keep it.
        private NavLinkCollection itemLinks;
        bool expanded;
        public NavBarGroup() { itemLinks = new NavLinkCollection(this); itemLinks.CollectionChanged += OnItemLinksCollectionChanged; }
        public NavBarGroup(string caption) : base(caption) { itemLinks = new NavLinkCollection(this); itemLinks.CollectionChanged += OnItemLinksCollectionChanged; }
        public NavLinkCollection ItemLinks => itemLinks;
        public NavBarControl NavBar { get; internal set; }
        public bool Expanded { get { return expanded; } set { expanded = value; NavBar?.Invalidate(); } }
        public NavBarGroupStyle GroupStyle { get; set; }
        public Control ControlContainer { get; set; }
        protected virtual void OnItemLinksCollectionChanged(object sender, CollectionChangeEventArgs e) { NavBar?.Invalidate(); }
        public NavBarItemLink AddItem() { var i = new NavBarItem(); NavBar?.Items.Add(i); return ItemLinks.Add(i); }
    }
    public class OptionsNavPane { public int ExpandedWidth { get; set; } }

    /// <summary>A list of groups and their item links, drawn as captions; a click raises LinkClicked.</summary>
    public class NavBarControl : Control, ISupportInitialize
    {
        readonly List<KeyValuePair<Rectangle, NavBarItemLink>> hits = new List<KeyValuePair<Rectangle, NavBarItemLink>>();
        public NavBarControl()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            Items = CreateItemCollection();
            Groups = CreateGroupCollection();
            Groups.CollectionChanged += (s, e) => Invalidate();
        }
        protected virtual NavItemCollection CreateItemCollection() => new NavItemCollection(this);
        protected virtual NavGroupCollection CreateGroupCollection() => new NavGroupCollection(this);
        public NavItemCollection Items { get; }
        public NavGroupCollection Groups { get; }
        public OptionsNavPane OptionsNavPane { get; } = new OptionsNavPane();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public event NavBarLinkEventHandler LinkClicked;
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }
        public void BeginUpdate() { }
        public void EndUpdate() { Invalidate(); }
        protected override void OnPaint(PaintEventArgs e)
        {
            hits.Clear();
            int y = 4;
            // Group captions are only drawn and are never hit-tested, so a click on a group does
            // not expand or collapse it, unlike the DevExpress nav bar. Only the Expanded property
            // opens a group here.
            foreach (NavBarGroup g in Groups)
            {
                if (!g.Visible) continue;
                TextRenderer.DrawText(e.Graphics, g.Caption, new Font(Font, FontStyle.Bold), new Point(6, y), ForeColor);
                y += Font.Height + 6;
                if (!g.Expanded) continue;
                foreach (NavBarItemLink l in g.ItemLinks)
                {
                    if (l?.Item == null || !l.Visible || !l.Item.Visible) continue;
                    var r = new Rectangle(16, y, Width - 20, Font.Height + 4);
                    TextRenderer.DrawText(e.Graphics, l.Caption, Font, r, ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
                    hits.Add(new KeyValuePair<Rectangle, NavBarItemLink>(r, l));
                    y += r.Height + 2;
                }
            }
        }
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            // Only item links of expanded, visible groups are recorded during the last paint, so a
            // click before the first paint finds nothing.
            foreach (var h in hits)
                if (h.Key.Contains(e.Location)) { h.Value.Item.RaiseLinkClicked(h.Value); LinkClicked?.Invoke(this, new NavBarLinkEventArgs(h.Value)); return; }
        }
    }
}

namespace DevExpress.XtraTab
{
    public class XtraTabPage : TabPage
    {
        public XtraTabPage() { Appearance = new AppearanceTabPage(); }
        public AppearanceTabPage Appearance { get; }
        public string Tooltip { get; set; }
    }
    public class AppearanceTabPage { public AppearanceObject Header { get; } = new AppearanceObject(); }
    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    public class XtraTabPageCollection : IEnumerable<XtraTabPage>
    {
        readonly TabControl.TabPageCollection pages;
        internal XtraTabPageCollection(TabControl.TabPageCollection pages) { this.pages = pages; }
        public XtraTabPage this[int index] => (XtraTabPage)pages[index];
        public int Count => pages.Count;
        public void Add(XtraTabPage page) { pages.Add(page); }
        public XtraTabPage Add(string text) { var p = new XtraTabPage { Text = text }; pages.Add(p); return p; }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) this.pages.Add(p); }
        public void Remove(XtraTabPage page) { pages.Remove(page); }
        public void Clear() { pages.Clear(); }
        public int IndexOf(XtraTabPage page) => pages.IndexOf(page);
        public bool Contains(XtraTabPage page) => pages.Contains(page);
        public IEnumerator<XtraTabPage> GetEnumerator() => pages.Cast<XtraTabPage>().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
    public class XtraTabControl : TabControl, ISupportInitialize
    {
        XtraTabPage last;
        public XtraTabControl() { SelectedIndexChanged += (s, e) => { var now = SelectedTabPage; SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(last, now)); last = now; }; }
        public XtraTabPage SelectedTabPage { get { return SelectedTab as XtraTabPage; } set { SelectedTab = value; } }
        public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }
        public new XtraTabPageCollection TabPages => new XtraTabPageCollection(base.TabPages);
        public event TabPageChangedEventHandler SelectedPageChanged;
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public void BeginInit() { }
        public void EndInit() { last = SelectedTabPage; }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public class SplashScreen : XtraForm
    {
        public SplashScreen() { FormBorderStyle = FormBorderStyle.None; StartPosition = FormStartPosition.CenterScreen; ShowInTaskbar = false; }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
    }
    public class WaitForm : XtraForm
    {
        public WaitForm() { FormBorderStyle = FormBorderStyle.None; StartPosition = FormStartPosition.CenterParent; ShowInTaskbar = false; TopMost = true; }
        public virtual void SetCaption(string caption) { }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
    }
    /// <summary>Shows the wait (or splash) form of the given type over its parent form, and closes it.</summary>
    public class SplashScreenManager : Component
    {
        readonly Form parent; readonly Type formType; Form shown;
        public SplashScreenManager() { }
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { parent = parentForm; formType = splashFormType; }
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, bool allowGlowEffect) : this(parentForm, splashFormType, useFadeIn, useFadeOut) { }
        /// <summary>
        /// Stored and never read: CloseWaitForm closes the form at once, unlike DevExpress, which
        /// waits this many milliseconds before closing.
        /// </summary>
        public int ClosingDelay { get; set; }
        public bool IsSplashFormVisible => shown != null && !shown.IsDisposed && shown.Visible;
        public static SplashScreenManager Default { get; private set; }
        /// <summary>
        /// The form is created and shown on the calling UI thread, unlike DevExpress, which runs
        /// the wait form on its own thread. Here it repaints only at the Refresh below and when
        /// that thread pumps messages. The fade-in and fade-out arguments are ignored.
        /// </summary>
        public void ShowWaitForm()
        {
            if (IsSplashFormVisible || formType == null) return;
            shown = (Form)Activator.CreateInstance(formType);
            if (parent != null && parent.Visible) { shown.StartPosition = FormStartPosition.Manual; shown.Location = new Point(parent.Left + (parent.Width - shown.Width) / 2, parent.Top + (parent.Height - shown.Height) / 2); shown.Show(parent); }
            else shown.Show();
            shown.Refresh();
            Default = this;
        }
        public void CloseWaitForm() { if (shown != null) { shown.Close(); shown.Dispose(); shown = null; } if (Default == this) Default = null; }
        public static void ShowForm(Type formType) { ShowForm(null, formType, true, true); }
        public static void ShowForm(Form parent, Type formType, bool useFadeIn, bool useFadeOut) { var m = new SplashScreenManager(parent, formType, useFadeIn, useFadeOut); m.ShowWaitForm(); }
        public static void CloseForm() { Default?.CloseWaitForm(); }
        /// <summary>
        /// throwException is ignored, and closing when no form is shown never throws. DevExpress
        /// throws in that case when the argument is true.
        /// </summary>
        public static void CloseForm(bool throwException) { CloseForm(); }
    }
}
