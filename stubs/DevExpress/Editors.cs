// Stand-in for DevExpress WinForms (not the vendor's code): DevExpress.XtraEditors. Each editor is a
// WinForms control that hosts the nearest WinForms control (TextBox, ComboBox, MonthCalendar,
// CheckBox, ...), keeps its value in EditValue and raises EditValueChanged when it changes.
// Only the members the program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Svg;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum FormBorderEffect { Default, None }
    public enum FindMode { Default, Always }
    public enum PopupWidthMode { Default, ContentWidth, UseEditorWidth }
    public enum RadioGroupItemsLayout { Default, Column, Flow }
    public enum SvgImageSizeMode { Clip, Stretch, Zoom, Squeeze }
    public enum TileItemContentAlignment { Default, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight, Manual }
    public enum TileItemImageScaleMode { Default, Stretch, Squeeze }
    public enum TileControlImageToTextAlignment { None, Left, Top, Right, Bottom }
    public enum WaitAnimationOptions { Default, Panel, Indicator }
    public enum GridLookUpSearchMode { None, AutoComplete, AutoFilter, AutoSuggest, AutoSearch, StartsWithIgnoreCase }
    public class TimeSpanChartRangeControlClient : Component, ISupportInitialize { public void BeginInit() { } public void EndInit() { } }
    public enum ShowDropDown { Never, DoubleClick }

    /// <summary>Helpers shared by the stand-in controls.</summary>
    internal static class DX
    {
        internal static void Hook(AppearanceObject a, Control c) { a.Changed += (s, e) => a.ApplyTo(c); }
        /// <summary>Reads a field of a data row, a DataRowView or an object's property.</summary>
        internal static object GetValue(object row, string member)
        {
            if (row == null) return null;
            if (string.IsNullOrEmpty(member)) return row;
            if (row is DataRowView drv) return drv.Row.Table.Columns.Contains(member) ? drv[member] : null;
            if (row is DataRow dr) return dr.Table.Columns.Contains(member) ? dr[member] : null;
            var p = TypeDescriptor.GetProperties(row).Find(member, true);
            return p?.GetValue(row);
        }
        internal static IList ToList(object source)
        {
            if (source == null) return null;
            if (source is DataTable t) return t.DefaultView;
            if (source is DataSet ds) return ds.Tables.Count > 0 ? ds.Tables[0].DefaultView : null;
            if (source is IListSource ls) return ls.GetList();
            if (source is IList l) return l;
            if (source is IEnumerable e) return e.Cast<object>().ToList();
            return null;
        }
        internal static bool SameValue(object a, object b)
        {
            if (a == DBNull.Value) a = null;
            if (b == DBNull.Value) b = null;
            if (a == null || b == null) return a == b;
            if (Equals(a, b)) return true;
            return string.Equals(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase);
        }
    }

    public interface IStyleController { }

    public class XtraForm : Form
    {
        public XtraForm()
        {
            Appearance = new AppearanceObject(); DX.Hook(Appearance, this);
        }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Image, Icon, SvgImage and ShowIcon are stored but never applied to the form in this
        /// stub. In DevExpress, IconOptions sets the icon shown in the form's title bar.
        /// </summary>
        public FormIconOptions IconOptions { get; } = new FormIconOptions();
        public FormBorderEffect FormBorderEffect { get; set; }
        public Image BackgroundImageStore { get { return BackgroundImage; } set { BackgroundImage = value; } }
        public ImageLayout BackgroundImageLayoutStore { get { return BackgroundImageLayout; } set { BackgroundImageLayout = value; } }
        /// <summary>Windows moves the focus off a control taken from its form; under Mono the focus stays on it and the
        /// form's keys (KeyPreview) go nowhere. Once the caller is done (it may show or enable the page again first),
        /// the form gives the focus to its active control, or to the first one it can select.</summary>
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (e.Control.ContainsFocus) BeginInvoke((Action)(() => FocusActiveControl(this)));
        }
        /// <summary>Windows activates a visible owned form of a form hidden with the focus, and that form gives the focus to
        /// its active control; under Mono the focus stayed in the hidden form, as when a remembered login hides the login
        /// window that owns the company page it has just shown.</summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            var owned = Visible || !ContainsFocus ? null : OwnedForms.FirstOrDefault(f => f.Visible);
            if (owned != null) { owned.Activate(); FocusActiveControl(owned); }
        }
        static void FocusActiveControl(Form f) { if (f.ActiveControl == null) f.SelectNextControl(null, true, true, true, true); f.Focus(); }
    }
    public class FormIconOptions
    {
        public Image Image { get; set; }
        public Icon Icon { get; set; }
        public SvgImage SvgImage { get; set; }
        public bool ShowIcon { get; set; } = true;
    }

    public class XtraUserControl : UserControl
    {
        public XtraUserControl() { Appearance = new AppearanceObject(); DX.Hook(Appearance, this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
    public class XtraScrollableControl : ScrollableControl
    {
        public XtraScrollableControl() { Appearance = new AppearanceObject(); DX.Hook(Appearance, this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
    public class PanelControl : Panel
    {
        public PanelControl() { Appearance = new AppearanceObject(); DX.Hook(Appearance, this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public BorderStyles BorderStyle { get; set; }
    }

    public delegate void XtraScrollEventHandler(object sender, XtraScrollEventArgs e);
    public class XtraScrollEventArgs : ScrollEventArgs
    {
        public XtraScrollEventArgs(ScrollEventType type, int newValue) : base(type, newValue) { }
        public XtraScrollEventArgs(ScrollEventType type, int oldValue, int newValue, ScrollOrientation orientation) : base(type, oldValue, newValue, orientation) { }
    }

    /// <summary>Image settings of a button or label.</summary>
    public class BaseImageOptions
    {
        internal Action Changed;
        Image image; SvgImage svgImage; int imageIndex = -1; object imageList;
        public Image Image { get { return image; } set { image = value; Changed?.Invoke(); } }
        public SvgImage SvgImage { get { return svgImage; } set { svgImage = value; Changed?.Invoke(); } }
        public Size SvgImageSize { get; set; }
        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; Changed?.Invoke(); } }
        public object ImageList { get { return imageList; } set { imageList = value; Changed?.Invoke(); } }
        public object Images { get { return imageList; } set { ImageList = value; } }
        public int PressedImageIndex { get; set; } = -1;
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        public ImageLocation Location { get; set; }
        public ImageAlignToText ImageToTextAlignment { get; set; }
        public SvgImageColorizationMode SvgImageColorizationMode { get; set; }
        /// <summary>
        /// SvgImage is never read here, so a button or label whose only picture is an SVG shows no
        /// image in this stub. DevExpress renders SVG images in these controls.
        /// </summary>
        internal Image Resolve()
        {
            if (image != null) return image;
            if (imageIndex >= 0 && imageList is ImageList il && imageIndex < il.Images.Count) return il.Images[imageIndex];
            if (imageIndex >= 0 && imageList is ImageCollection ic && imageIndex < ic.Images.Count) return ic.Images[imageIndex];
            return null;
        }
    }
    public enum ImageAlignToText { None, TopCenter, BottomCenter }
    public enum SvgImageColorizationMode { Default, None, Full }
    public class SimpleButtonImageOptions : BaseImageOptions { }

    public class LabelControl : Label
    {
        public LabelControl()
        {
            Appearance = new AppearanceObject(); DX.Hook(Appearance, this);
            Appearance.Changed += (s, e) => { if (Appearance.Options.UseTextOptions || Appearance.TextOptions.HAlignment != HorzAlignment.Default) TextAlign = Appearance.TextOptions.ToContentAlignment(); };
            ImageOptions.Changed = () => Image = ImageOptions.Resolve();
            AutoSize = true;
        }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public BaseImageOptions ImageOptions { get; } = new BaseImageOptions();
        public LabelAutoSizeMode AutoSizeMode
        {
            get { return autoSizeMode; }
            // In DevExpress, Vertical keeps the label's width fixed, wraps its text and grows its
            // height to fit. In this stub, Vertical switches auto-size off entirely, so the height
            // does not follow the text.
            set { autoSizeMode = value; AutoSize = value != LabelAutoSizeMode.None && value != LabelAutoSizeMode.Vertical; }
        }
        LabelAutoSizeMode autoSizeMode;
        public bool AllowHtmlString { get; set; }
        public object StyleController { get; set; }
        public ImageAlignToText ImageAlignToText { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get; set; }
        public override string Text
        {
            get { return base.Text; }
            // With AllowHtmlString on, this stub removes every tag and shows plain text.
            // DevExpress renders the supported tags as formatting, such as bold or colour.
            set { base.Text = AllowHtmlString && value != null ? System.Text.RegularExpressions.Regex.Replace(value, "<[^>]*>", "") : value; }
        }
    }

    public class HyperlinkClickEventArgs : EventArgs
    {
        public string Text { get; set; }
        public string Link { get; set; }
        public MouseEventArgs MouseArgs { get; set; }
    }
    public delegate void HyperlinkClickEventHandler(object sender, HyperlinkClickEventArgs e);
    /// <summary>A label whose text is a link: a click raises HyperlinkClick (and Click).</summary>
    public class HyperlinkLabelControl : LabelControl
    {
        public HyperlinkLabelControl() { Cursor = Cursors.Hand; ForeColor = Color.RoyalBlue; }
        public event HyperlinkClickEventHandler HyperlinkClick;
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            HyperlinkClick?.Invoke(this, new HyperlinkClickEventArgs { Text = Text, Link = Text, MouseArgs = e });
        }
    }

    public class SimpleButton : Button
    {
        public SimpleButton()
        {
            // Drawn in its own (system button) colours, not its parent's, unless its appearance or the code sets them.
            BackColor = SystemColors.Control; ForeColor = SystemColors.ControlText;
            Appearance = new AppearanceObject(); DX.Hook(Appearance, this);
            ImageOptions.Changed = () => Image = ImageOptions.Resolve();
            UseVisualStyleBackColor = true;
        }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public SimpleButtonImageOptions ImageOptions { get; } = new SimpleButtonImageOptions();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public PaintStyles PaintStyle { get; set; }
        public DefaultBoolean ShowFocusRectangle { get; set; }
        public object StyleController { get; set; }
        public bool AllowFocus { get { return GetStyle(ControlStyles.Selectable); } set { SetStyle(ControlStyles.Selectable, value); } }
        public bool AllowGlyphSkinning { get; set; }
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }
        public ToolTipAnchor ToolTipAnchor { get; set; }
        /// <summary>
        /// ToolTip, ToolTipController and the tooltip options are only stored in this stub and no
        /// tooltip ever appears. DevExpress shows the ToolTip text when the pointer hovers over the
        /// control.
        /// </summary>
        public string ToolTip { get; set; }
        public ToolTipController ToolTipController { get; set; }
        /// <summary>Kept off the WinForms button: Mono draws its text only inside the padding and leaves out a line taller than what is left there.</summary>
        public new Padding Padding { get; set; }
        public ImageLocation ImageLocation { get { return ImageOptions.Location; } set { ImageOptions.Location = value; } }
        public new Image Image { get { return base.Image; } set { base.Image = value; } }
    }
    public class CheckButton : SimpleButton
    {
        bool isChecked;
        public event EventHandler CheckedChanged;
        public bool Checked { get { return isChecked; } set { if (isChecked == value) return; isChecked = value; FlatStyle = value ? FlatStyle.Flat : FlatStyle.Standard; CheckedChanged?.Invoke(this, EventArgs.Empty); } }
        /// <summary>
        /// GroupIndex is ignored in this stub, so each check button toggles on its own. In
        /// DevExpress, checking a button unchecks the others that share its GroupIndex.
        /// </summary>
        public int GroupIndex { get; set; }
        protected override void OnClick(EventArgs e) { Checked = !Checked; base.OnClick(e); }
    }

    public class SvgImageBox : Control, ISupportInitialize
    {
        SvgImage svgImage;
        public SvgImageBox() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
        /// <summary>
        /// The image is stored and the control repaints, but this stub has no paint code, so
        /// nothing is drawn. DevExpress draws the SVG according to SizeMode.
        /// </summary>
        public SvgImage SvgImage { get { return svgImage; } set { svgImage = value; Invalidate(); } }
        public SvgImageSizeMode SizeMode { get; set; }
        public DefaultBoolean ShowToolTips { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    // ===================== editors =====================

    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    /// <summary>
    /// Base of the editors: a control hosting one WinForms control (Inner) and keeping EditValue.
    /// Key, mouse and focus events of the hosted control are raised on the editor too.
    /// </summary>
    public class BaseEdit : Control, ISupportInitialize
    {
        readonly RepositoryItem properties;
        protected readonly Control inner;
        object editValue;
        internal bool syncing;
        [ThreadStatic] static RepositoryItem pending;
        /// <summary>Makes an editor whose Properties is the given item (a grid column's editor).</summary>
        public static BaseEdit CreateFor(RepositoryItem item, Func<BaseEdit> make)
        {
            pending = item;
            BaseEdit edit;
            try { edit = make(); } finally { pending = null; }
            edit.PropertiesChanged();
            return edit;
        }
        internal void PropertiesChanged() { if (!IsDisposed) OnPropertiesChanged(); }
        /// <summary>Applies the settings of Properties to the hosted control.</summary>
        protected virtual void OnPropertiesChanged() { }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); PropertiesChanged(); }
        protected override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); if (!e.Handled) properties.RaiseKeyDown(this, e); }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); properties.RaiseKeyUp(this, e); }
        protected override void OnKeyPress(KeyPressEventArgs e) { base.OnKeyPress(e); properties.RaiseKeyPress(this, e); }
        protected override void OnEnter(EventArgs e) { base.OnEnter(e); properties.RaiseEnter(this); }
        protected override void OnLeave(EventArgs e) { base.OnLeave(e); properties.RaiseLeave(this); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); properties.RaiseClick(this); }
        protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); properties.RaiseValidating(this, e); }
        public BaseEdit()
        {
            properties = pending ?? CreateRepositoryItem();
            pending = null;
            properties.SetOwner(this);
            inner = CreateInner();
            if (inner != null)
            {
                inner.Dock = DockStyle.Fill;
                Controls.Add(inner);
                inner.KeyDown += (s, e) => OnKeyDown(e);
                inner.KeyUp += (s, e) => OnKeyUp(e);
                inner.KeyPress += (s, e) => OnKeyPress(e);
                inner.PreviewKeyDown += (s, e) => OnPreviewKeyDown(e);
                inner.Click += (s, e) => OnClick(e);
                inner.DoubleClick += (s, e) => OnDoubleClick(e);
                inner.MouseClick += (s, e) => OnMouseClick(e);
                inner.MouseDown += (s, e) => OnMouseDown(e);
                inner.MouseUp += (s, e) => OnMouseUp(e);
                inner.MouseEnter += (s, e) => OnMouseEnter(e);
                inner.MouseLeave += (s, e) => OnMouseLeave(e);
                inner.TextChanged += (s, e) => OnTextChanged(e);
                inner.GotFocus += (s, e) => OnGotFocus(e);
                inner.LostFocus += (s, e) => OnLostFocus(e);
            }
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            properties.Appearance.Changed += (s, e) => { properties.Appearance.ApplyTo(inner ?? this); };
            Size = new Size(100, 20);
        }
        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();
        protected virtual Control CreateInner() => null;
        public RepositoryItem Properties => properties;
        public object StyleController { get; set; }
        public UserLookAndFeel LookAndFeel => properties.LookAndFeel;
        /// <summary>
        /// The error appears through one WinForms ErrorProvider shared by all editors, which puts
        /// an icon beside the editor. DevExpress draws the error icon inside the editor's own
        /// bounds.
        /// </summary>
        public string ErrorText { get { return errorText; } set { errorText = value; ErrorProviderFor(this).SetError(this, value ?? ""); } }
        string errorText;
        static ErrorProvider shared;
        static ErrorProvider ErrorProviderFor(Control c) { return shared ?? (shared = new ErrorProvider { BlinkStyle = ErrorBlinkStyle.NeverBlink }); }
        public bool IsModified { get; set; }
        public object OldEditValue { get; private set; }
        public bool ReadOnly { get { return properties.ReadOnly; } set { properties.ReadOnly = value; } }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event EventHandler Modified;
        public virtual object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value)) { if (!syncing) ShowValue(value); return; }
                var e = new ChangingEventArgs(editValue, value);
                EditValueChanging?.Invoke(this, e);
                properties.RaiseEditValueChanging(this, e);
                if (e.Cancel) { ShowValue(editValue); return; }
                OldEditValue = editValue;
                editValue = e.NewValue;
                IsModified = true;
                if (!syncing) ShowValue(editValue);
                OnEditValueChanged();
            }
        }
        /// <summary>Sets the value without raising events (a grid cell editor being shown).</summary>
        internal void SetInitialValue(object value)
        {
            editValue = value; OldEditValue = value;
            ShowValue(value);
            IsModified = false;
        }
        /// <summary>Called when the hosted control changed the value (typing, picking).</summary>
        protected void SetValueFromInner(object value)
        {
            syncing = true;
            try { EditValue = value; IsModified = true; Modified?.Invoke(this, EventArgs.Empty); }
            finally { syncing = false; }
        }
        /// <summary>Shows the value in the hosted control.</summary>
        protected virtual void ShowValue(object value) { }
        protected virtual void OnEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this);
        }
        public override string Text
        {
            get { return inner != null ? inner.Text : base.Text; }
            set { if (inner != null) inner.Text = value; else base.Text = value; }
        }
        public override Font Font { get { return base.Font; } set { base.Font = value; if (inner != null) inner.Font = value; } }
        public override Color ForeColor { get { return base.ForeColor; } set { base.ForeColor = value; if (inner != null) inner.ForeColor = value; } }
        public override Color BackColor { get { return base.BackColor; } set { base.BackColor = value; if (inner != null && value.A == 255) inner.BackColor = value; } }
        public override bool Focused => base.Focused || (inner != null && inner.Focused);
        public new bool Focus() { return inner != null ? inner.Focus() : base.Focus(); }
        public virtual void SelectAll() { }
        public virtual void Reset() { EditValue = null; }
        public bool Validate() { return true; }
        /// <summary>
        /// BeginInit and EndInit do nothing in this stub, so property changes take effect right
        /// away. DevExpress holds back updates between the two calls and applies them at EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
        public void ShowPopup() { OnShowPopup(); }
        protected virtual void OnShowPopup() { }
        protected virtual void OnClosePopup() { }
        public virtual void SendKey(object message, KeyPressEventArgs e) { }
        public event ButtonPressedEventHandler ButtonClick { add { properties.ButtonClick += value; } remove { properties.ButtonClick -= value; } }
        public event ButtonPressedEventHandler ButtonPressed { add { properties.ButtonPressed += value; } remove { properties.ButtonPressed -= value; } }
    }

    public class TextEdit : BaseEdit
    {
        bool showing;
        protected TextBox Box => inner as TextBox;
        public TextEdit()
        {
            if (Box != null) Box.TextChanged += (s, e) => { if (!showing) SetValueFromInner(Box.Text); };
        }
        protected override void OnPropertiesChanged() { ApplyProperties(); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        protected override Control CreateInner() => new TextBox();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        protected virtual void ApplyProperties()
        {
            var p = Properties;
            if (Box == null) return;
            Box.UseSystemPasswordChar = p.UseSystemPasswordChar;
            if (p.PasswordChar != '\0') Box.PasswordChar = p.PasswordChar;
            Box.ReadOnly = p.ReadOnly || p.TextEditStyle == TextEditStyles.DisableTextEditor || p.TextEditStyle == TextEditStyles.HideTextEditor;
            // A MaxLength of 0 means no limit in DevExpress. This stub turns it into the WinForms
            // TextBox default of 32767 characters, so longer text is cut off.
            Box.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            Box.CharacterCasing = p.CharacterCasing;
            Box.BorderStyle = p.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
            if (p.Appearance.TextOptions.HAlignment == HorzAlignment.Far) Box.TextAlign = HorizontalAlignment.Right;
            else if (p.Appearance.TextOptions.HAlignment == HorzAlignment.Center) Box.TextAlign = HorizontalAlignment.Center;
            if (prompt == null && !string.IsNullOrEmpty(p.NullValuePrompt))
            {
                // The prompt shows in grey over an empty editor that has no focus; a click on it focuses the editor.
                prompt = new Label { Dock = DockStyle.Top, ForeColor = SystemColors.GrayText, Cursor = Cursors.IBeam, TextAlign = ContentAlignment.MiddleLeft };
                prompt.Click += (s, e) => Box.Focus();
                Controls.Add(prompt);
                prompt.BringToFront();
                EventHandler update = (s, e) => prompt.Visible = Box.Text.Length == 0 && !Box.Focused;
                Box.TextChanged += update; Box.GotFocus += update; Box.LostFocus += update;
            }
            if (prompt != null) { prompt.Text = p.NullValuePrompt; prompt.Font = Box.Font; prompt.Height = Box.Height; prompt.BackColor = Box.BackColor; prompt.Visible = Box.Text.Length == 0 && !Box.Focused; }
        }
        Label prompt;
        protected override void ShowValue(object value)
        {
            if (Box == null) return;
            showing = true;
            try { Box.Text = Properties.DisplayFormat.GetDisplayText(value); }
            finally { showing = false; }
        }
        public override string Text { get { return inner.Text; } set { inner.Text = value; } }
        public int SelectionStart
        {
            get { return Box?.SelectionStart ?? (inner as ComboBox)?.SelectionStart ?? 0; }
            set { if (Box != null) Box.SelectionStart = value; else if (inner is ComboBox c && c.DropDownStyle != ComboBoxStyle.DropDownList) c.SelectionStart = value; }
        }
        public int SelectionLength
        {
            get { return Box?.SelectionLength ?? (inner as ComboBox)?.SelectionLength ?? 0; }
            set { if (Box != null) Box.SelectionLength = value; else if (inner is ComboBox c && c.DropDownStyle != ComboBoxStyle.DropDownList) c.SelectionLength = value; }
        }
        public string SelectedText { get { return Box?.SelectedText ?? ""; } set { if (Box != null) Box.SelectedText = value; } }
        public override void SelectAll() { if (Box != null) Box.SelectAll(); else if (inner is ComboBox c && c.DropDownStyle != ComboBoxStyle.DropDownList) c.SelectAll(); }
        public bool Multiline { get { return Box?.Multiline ?? false; } set { if (Box != null) Box.Multiline = value; } }
        public override void SendKey(object message, KeyPressEventArgs e) { if (Box != null && !char.IsControl(e.KeyChar)) { Box.Text = e.KeyChar.ToString(); Box.SelectionStart = 1; } }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Box.Multiline = true; Box.ScrollBars = ScrollBars.Vertical; Box.AcceptsReturn = true; Box.WordWrap = true; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        public string[] Lines { get { return Box.Lines; } set { Box.Lines = value; } }
    }

    /// <summary>A text box with buttons at its right edge; a click raises ButtonClick and ButtonPressed.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly Panel strip = new Panel { Dock = DockStyle.Right, Margin = Padding.Empty, Padding = Padding.Empty };
        public ButtonEdit()
        {
            Controls.Add(strip);
            RebuildButtons();
        }
        protected override void OnPropertiesChanged() { base.OnPropertiesChanged(); RebuildButtons(); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        internal void RebuildButtons()
        {
            strip.Controls.Clear();
            bool dropShown = false;
            foreach (EditorButton b in Properties.Buttons)
            {
                if (!b.Visible) continue;
                // A drop-down editor's hosted control has its own drop button; a text box shows one (the default and the designer's are one).
                bool isDrop = b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown;
                if (this is PopupBaseEdit && isDrop && (!(inner is TextBox) || dropShown)) continue;
                dropShown |= isDrop;
                var eb = b;
                var btn = new Button { Dock = DockStyle.Left, Width = b.Width > 0 ? b.Width : !string.IsNullOrEmpty(b.Caption) ? TextRenderer.MeasureText(b.Caption, Font).Width + 8 : 22, Height = 18, Margin = Padding.Empty, FlatStyle = FlatStyle.Flat, Enabled = b.Enabled, TabStop = false, Tag = b, UseVisualStyleBackColor = true };
                btn.FlatAppearance.BorderSize = 0;
                var img = b.ImageOptions.Resolve();
                if (img != null) btn.Image = img;
                else btn.Text = !string.IsNullOrEmpty(b.Caption) ? b.Caption : b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown ? "▾" : b.Kind == ButtonPredefines.Ellipsis ? "…" : b.Kind == ButtonPredefines.Close || b.Kind == ButtonPredefines.Delete ? "×" : b.Kind == ButtonPredefines.Plus ? "+" : b.Kind == ButtonPredefines.Search ? "⌕" : "";
                btn.Click += (s, e) => PerformClick(eb);
                // Mono leaves out a glyph taller than the button's client area less 4 pixels a side, so the arrow is drawn as a combo's.
                if (isDrop && img == null && string.IsNullOrEmpty(b.Caption)) btn.Paint += (s, e) => ControlPaint.DrawComboButton(e.Graphics, ((Control)s).ClientRectangle, ButtonState.Flat);
                strip.Controls.Add(btn);
                btn.BringToFront();
            }
            strip.Width = strip.Controls.Cast<Control>().Sum(c => c.Width);
            strip.Visible = strip.Controls.Count > 0;
        }
        public void PerformClick(EditorButton button)
        {
            if (button == null || !button.Enabled) return;
            Properties.RaiseButtonPressed(this, new ButtonPressedEventArgs(button));
            Properties.RaiseButtonClick(this, new ButtonPressedEventArgs(button));
            OnButtonClicked(button);
        }
        protected virtual void OnButtonClicked(EditorButton button) { }
    }

    /// <summary>An editor with a drop-down part.</summary>
    public class PopupBaseEdit : ButtonEdit, Utils.Win.IPopupControl
    {
        Popup.PopupBaseForm popupForm;
        protected virtual Popup.PopupBaseForm CreatePopupForm() => new Popup.PopupBaseForm();
        /// <summary>The drop-down part is the hosted ComboBox's own list; this object only carries the sizes callers set.</summary>
        public Control PopupWindow => popupForm ?? (popupForm = CreatePopupForm());
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBase();
        public new RepositoryItemPopupBase Properties => (RepositoryItemPopupBase)base.Properties;
        public bool IsPopupOpen { get; protected set; }
        public event EventHandler Popup { add { Properties.Popup += value; } remove { Properties.Popup -= value; } }
        public event CancelEventHandler QueryPopUp { add { Properties.QueryPopUp += value; } remove { Properties.QueryPopUp -= value; } }
        public event CloseUpEventHandler CloseUp { add { Properties.CloseUp += value; } remove { Properties.CloseUp -= value; } }
        public event ClosedEventHandler Closed { add { Properties.Closed += value; } remove { Properties.Closed -= value; } }
        public event CancelEventHandler QueryCloseUp { add { Properties.QueryCloseUp += value; } remove { Properties.QueryCloseUp -= value; } }

    }

    /// <summary>
    /// A drop-down list hosted in a ComboBox. Items come from Properties.DataSource (DataTable,
    /// DataView, list or binding source): ValueMember gives EditValue, DisplayMember the text.
    /// With a search mode and the text editor shown, typed text finds the first row whose display
    /// text starts with it and completes it (the completion selected, so typing goes on over it).
    /// </summary>
    public class LookUpEditBase : PopupBaseEdit
    {
        internal readonly List<object> rows = new List<object>();
        bool filling, picked, erasing;
        protected ComboBox Combo => (ComboBox)inner;
        public LookUpEditBase()
        {
            Combo.DropDownStyle = ComboBoxStyle.DropDownList;
            Combo.SelectedIndexChanged += (s, e) =>
            {
                if (filling) return;
                int i = Combo.SelectedIndex;
                SetValueFromInner(i >= 0 && i < rows.Count ? ValueOf(rows[i]) : null);
            };
            Combo.TextChanged += (s, e) => { if (!filling && Combo.DropDownStyle == ComboBoxStyle.DropDown) Search(); };
            Combo.KeyDown += (s, e) => erasing = e.KeyCode == Keys.Back || e.KeyCode == Keys.Delete;
            Combo.SelectionChangeCommitted += (s, e) => picked = true;
            Combo.DropDown += (s, e) =>
            {
                var c = new CancelEventArgs();
                Properties.RaiseQueryPopUp(this, c);
                if (c.Cancel) { BeginInvoke((Action)(() => Combo.DroppedDown = false)); return; }
                IsPopupOpen = true;
                picked = false;
                Properties.RaisePopup(this);
            };
            Combo.DropDownClosed += (s, e) =>
            {
                IsPopupOpen = false;
                // A row picked from the list closes it normally; otherwise it was cancelled. Closed
                // comes once the list is gone, so a handler may move on and end this editor.
                var mode = picked ? PopupCloseMode.Normal : PopupCloseMode.Cancel;
                Properties.RaiseCloseUp(this, new CloseUpEventArgs(EditValue, picked));
                BeginInvoke((Action)(() => { if (!IsDisposed) Properties.RaiseClosed(this, new ClosedEventArgs(mode)); }));
            };
        }
        /// <summary>
        /// Completes the typed text with the first row whose display text starts with it. After
        /// Backspace or Delete only a row shown exactly is chosen. Text that no row starts with is
        /// refused (the last typed text comes back), unless the editor keeps typed text as its value.
        /// </summary>
        void Search()
        {
            string text = Combo.Text;
            bool erased = erasing; erasing = false;
            Func<string, int> find = t => t.Length == 0 ? -1 : rows.FindIndex(r => erased ? string.Equals(DisplayOf(r), t, StringComparison.CurrentCultureIgnoreCase) : DisplayOf(r).StartsWith(t, StringComparison.CurrentCultureIgnoreCase));
            int i = find(text);
            if (i < 0 && text.Length > 0 && !erased && !Properties.KeepsTypedText) i = find(text = typed);
            filling = true;
            try
            {
                if (i >= 0) { if (Combo.SelectedIndex != i) Combo.SelectedIndex = i; Combo.Text = DisplayOf(rows[i]); Combo.Select(text.Length, Combo.Text.Length - text.Length); }
                else { if (Combo.SelectedIndex >= 0) Combo.SelectedIndex = -1; if (Combo.Text != text) Combo.Text = text; Combo.Select(text.Length, 0); }
            }
            finally { filling = false; }
            typed = text;
            SetValueFromInner(i >= 0 ? ValueOf(rows[i]) : text.Length > 0 && Properties.KeepsTypedText ? text : null);
        }
        string typed = "";
        /// <summary>A key that opened this editor in a grid cell: typed into the text, or finds a row by its first letter.</summary>
        public override void SendKey(object message, KeyPressEventArgs e)
        {
            if (char.IsControl(e.KeyChar)) return;
            if (Combo.DropDownStyle == ComboBoxStyle.DropDown) { Combo.Text = e.KeyChar.ToString(); if (Combo.SelectionLength == 0) Combo.SelectionStart = Combo.Text.Length; return; }
            int i = rows.FindIndex(r => DisplayOf(r).StartsWith(e.KeyChar.ToString(), StringComparison.CurrentCultureIgnoreCase));
            if (i >= 0) Combo.SelectedIndex = i;
        }
        object filledFrom; int filledCount = -1; string filledMembers;
        protected override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            var list = DX.ToList(Properties.DataSource);
            var members = Properties.DisplayMember + "|" + Properties.ValueMember;
            if (!ReferenceEquals(filledFrom, Properties.DataSource) || filledCount != (list?.Count ?? -1) || filledMembers != members)
            {
                filledFrom = Properties.DataSource; filledCount = list?.Count ?? -1; filledMembers = members;
                Fill();
            }
        }
        protected override Control CreateInner() => new ComboBox { FlatStyle = FlatStyle.Flat };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEditBase();
        public new RepositoryItemLookUpEditBase Properties => (RepositoryItemLookUpEditBase)base.Properties;
        protected override void ApplyProperties()
        {
            // A read-only look-up is disabled here, so it is greyed and cannot take the focus. A
            // read-only DevExpress editor keeps its normal look and stays focusable; it only
            // refuses edits.
            Combo.Enabled = !Properties.ReadOnly;
            var style = Properties.SearchesTypedText ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            if (Combo.DropDownStyle != style) { filling = true; try { Combo.DropDownStyle = style; } finally { filling = false; } ShowValue(EditValue); }
        }
        internal object ValueOf(object row) => DX.GetValue(row, Properties.ValueMember);
        internal string DisplayOf(object row)
        {
            if (row is DataRowView drv && string.IsNullOrEmpty(Properties.DisplayMember)) return Convert.ToString(drv.Row.ItemArray.FirstOrDefault());
            return Convert.ToString(DX.GetValue(row, Properties.DisplayMember));
        }
        /// <summary>Reloads the list from Properties.DataSource and selects EditValue again.</summary>
        internal void Fill()
        {
            filling = true;
            try
            {
                rows.Clear(); Combo.Items.Clear();
                var list = DX.ToList(Properties.DataSource);
                if (list != null) foreach (var r in list) { rows.Add(r); Combo.Items.Add(DisplayOf(r)); }
                ShowValue(EditValue);
            }
            finally { filling = false; }
        }
        protected override void ShowValue(object value)
        {
            bool was = filling; filling = true;
            try
            {
                int idx = rows.FindIndex(r => DX.SameValue(ValueOf(r), value));
                if (Combo.SelectedIndex != idx) Combo.SelectedIndex = idx;
                // Typed text kept as the value shows as it is.
                if (Combo.DropDownStyle == ComboBoxStyle.DropDown && idx < 0) Combo.Text = value == null || value == DBNull.Value ? "" : Convert.ToString(value);
                typed = Combo.Text;
            }
            finally { filling = was; }
        }
        public override string Text { get { return Combo.SelectedIndex >= 0 || Combo.DropDownStyle == ComboBoxStyle.DropDown ? Combo.Text : (EditValue == null || EditValue == DBNull.Value ? Properties.NullText ?? "" : ""); } set { } }
        public object GetSelectedDataRow() { int i = Combo.SelectedIndex; return i >= 0 && i < rows.Count ? rows[i] : null; }
        public object GetColumnValue(string fieldName) => DX.GetValue(GetSelectedDataRow(), fieldName);
        protected override void OnShowPopup() { Combo.DroppedDown = true; }
        protected override void OnClosePopup() { Combo.DroppedDown = false; }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (Combo.Items.Count != rows.Count) Fill(); }
    }

    /// <summary>
    /// The drop-down in this stub is the ComboBox's plain list, one display text per row.
    /// DevExpress LookUpEdit shows a popup with the columns set in Properties.Columns and their
    /// headers.
    /// </summary>
    public class LookUpEdit : LookUpEditBase
    {
        protected override Popup.PopupBaseForm CreatePopupForm() => new Popup.PopupLookUpEditForm();
        public Popup.PopupLookUpEditForm GetPopupEditForm() => (Popup.PopupLookUpEditForm)PopupWindow;
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)base.Properties;
    }

    /// <summary>
    /// The grid and search look-ups drop down the same plain ComboBox list as LookUpEditBase in
    /// this stub. DevExpress shows a grid view in the popup, and for SearchLookUpEdit a search
    /// panel as well.
    /// </summary>
    public class GridLookUpEditBase : LookUpEditBase
    {
        protected override Popup.PopupBaseForm CreatePopupForm() => new Popup.PopupGridLookUpEditForm();
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemGridLookUpEditBase();
        public new RepositoryItemGridLookUpEditBase Properties => (RepositoryItemGridLookUpEditBase)base.Properties;
    }
    public class GridLookUpEdit : GridLookUpEditBase
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemGridLookUpEdit();
        public new RepositoryItemGridLookUpEdit Properties => (RepositoryItemGridLookUpEdit)base.Properties;
    }
    public class SearchLookUpEdit : GridLookUpEditBase
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSearchLookUpEdit();
        public new RepositoryItemSearchLookUpEdit Properties => (RepositoryItemSearchLookUpEdit)base.Properties;
    }

    /// <summary>A combo box over Properties.Items; EditValue is the chosen item (or the typed text).</summary>
    public class ComboBoxEdit : PopupBaseEdit
    {
        bool filling;
        protected ComboBox Combo => (ComboBox)inner;
        public ComboBoxEdit()
        {
            Combo.SelectedIndexChanged += (s, e) => { if (!filling) { SetValueFromInner(Combo.SelectedItem); SelectedIndexChanged?.Invoke(this, EventArgs.Empty); } };
            Combo.TextChanged += (s, e) => { if (!filling && Combo.DropDownStyle == ComboBoxStyle.DropDown && Combo.SelectedIndex < 0) SetValueFromInner(Combo.Text); };
            Combo.DropDown += (s, e) => { IsPopupOpen = true; Properties.RaisePopup(this); };
            Combo.DropDownClosed += (s, e) => { IsPopupOpen = false; Properties.RaiseCloseUp(this, new CloseUpEventArgs(EditValue, true)); Properties.RaiseClosed(this, new ClosedEventArgs(PopupCloseMode.Normal)); };
        }
        protected override void OnPropertiesChanged() { base.OnPropertiesChanged(); Fill(); }
        protected override Control CreateInner() => new ComboBox { FlatStyle = FlatStyle.Flat };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        public event EventHandler SelectedIndexChanged;
        protected override void ApplyProperties()
        {
            Combo.DropDownStyle = Properties.TextEditStyle == TextEditStyles.DisableTextEditor ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            // Here too read-only disables the hosted ComboBox. DevExpress keeps a read-only combo
            // enabled in appearance and only blocks changes.
            Combo.Enabled = !Properties.ReadOnly;
        }
        void Fill()
        {
            filling = true;
            try { Combo.Items.Clear(); foreach (var i in Properties.Items) Combo.Items.Add(i); ShowValue(EditValue); }
            finally { filling = false; }
        }
        protected override void ShowValue(object value)
        {
            bool was = filling; filling = true;
            try
            {
                int idx = value == null ? -1 : Combo.Items.IndexOf(value);
                if (idx < 0 && value != null) idx = Combo.Items.Cast<object>().ToList().FindIndex(o => DX.SameValue(o, value));
                Combo.SelectedIndex = idx;
                if (idx < 0 && Combo.DropDownStyle == ComboBoxStyle.DropDown) Combo.Text = Convert.ToString(value);
            }
            finally { filling = was; }
        }
        public int SelectedIndex { get { return Combo.SelectedIndex; } set { Combo.SelectedIndex = value; } }
        public object SelectedItem { get { return Combo.SelectedItem; } set { EditValue = value; } }
        public override string Text { get { return Combo.Text; } set { Combo.Text = value; } }
        protected override void OnShowPopup() { Combo.DroppedDown = true; }
        protected override void OnClosePopup() { Combo.DroppedDown = false; }
    }

    /// <summary>
    /// A date editor: a text box that takes a date typed in the culture's short date form, read as the real editor reads
    /// it when the editor is left or on Enter, and a drop-down calendar; EditValue is a DateTime or null (shown blank).
    /// </summary>
    public class DateEdit : PopupBaseEdit
    {
        readonly MonthCalendar calendar = new MonthCalendar { MaxSelectionCount = 1 };
        readonly ToolStripDropDown drop = new ToolStripDropDown { Padding = Padding.Empty };
        public DateEdit()
        {
            Properties.DisplayFormat.FormatType = FormatType.DateTime;
            Properties.DisplayFormat.FormatString = "d";
            drop.Items.Add(new ToolStripControlHost(calendar) { Padding = Padding.Empty });
            calendar.DateSelected += (s, e) => { drop.Close(); Take(e.Start); };
            Box.Leave += (s, e) => Take(Box.Text);
            // Mono draws the days with LineLimit in cells a pixel lower than libgdiplus's line of text, which leaves every day out.
            if (typeof(MonthCalendar).GetField("centered_format", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)?.GetValue(calendar) is StringFormat f) f.FormatFlags &= ~StringFormatFlags.LineLimit;
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        public event EventHandler DateTimeChanged;
        /// <summary>Typing changes the text only; Take reads the value from it.</summary>
        public override object EditValue { get { return base.EditValue; } set { if (!syncing) base.EditValue = value; } }
        protected override void OnKeyDown(KeyEventArgs e) { if (e.KeyCode == Keys.Enter) Take(Box.Text); base.OnKeyDown(e); }
        /// <summary>A date picked or typed (blank text clears it); text that is no date, or a date before Properties.MinValue, is refused: the editor keeps its value.</summary>
        void Take(object value)
        {
            if (value is string text) value = text.Trim().Length == 0 ? null : DateTime.TryParse(text, out var typed) ? (object)typed : EditValue;
            if (value is DateTime d && d.Date < Properties.MinValue.Date) value = EditValue;
            var old = EditValue;
            EditValue = value;
            if (!Equals(old, EditValue)) DateTimeChanged?.Invoke(this, EventArgs.Empty);
        }
        protected override void OnButtonClicked(EditorButton button) { if (button.Kind == ButtonPredefines.Combo || button.Kind == ButtonPredefines.DropDown) ShowPopup(); }
        protected override void OnShowPopup()
        {
            if (Properties.ReadOnly) return;
            calendar.SetDate(EditValue is DateTime d ? d : DateTime.Today);
            drop.Show(this, 0, Height);
        }
        public DateTime DateTime
        {
            get { return EditValue is DateTime d ? d : DateTime.MinValue; }
            set { EditValue = value; }
        }
        public DateTimeOffset DateTimeOffset { get { return new DateTimeOffset(DateTime); } set { DateTime = value.DateTime; } }
        public override string Text { get { return Box.Text; } set { if (DateTime.TryParse(value, out var d)) EditValue = d; else EditValue = null; } }
    }

    public class BaseCheckEdit : BaseEdit { }

    /// <summary>A check box; EditValue is the bool Checked.</summary>
    public class CheckEdit : BaseCheckEdit
    {
        bool showing;
        protected CheckBox Box => (CheckBox)inner;
        public CheckEdit()
        {
            Box.CheckedChanged += (s, e) => { if (!showing) { SetValueFromInner(Box.Checked); } CheckedChanged?.Invoke(this, EventArgs.Empty); CheckStateChanged?.Invoke(this, EventArgs.Empty); };
            base.EditValue = false;
        }
        protected override void OnPropertiesChanged() { if (Properties.Caption != null) Box.Text = Properties.Caption; Box.Enabled = !Properties.ReadOnly; }
        protected override Control CreateInner() => new CheckBox { AutoSize = false };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        protected override void ShowValue(object value)
        {
            showing = true;
            try { Box.Checked = value is bool b ? b : value != null && value != DBNull.Value && Convert.ToBoolean(value); }
            finally { showing = false; }
        }
        public bool Checked { get { return Box.Checked; } set { EditValue = value; } }
        public bool AutoSizeInLayoutControl { get; set; }
        /// <summary>
        /// Setting Indeterminate lands as unchecked, because this stub has only two states.
        /// DevExpress CheckEdit can hold a grayed third state when Properties.AllowGrayed is set.
        /// </summary>
        public CheckState CheckState { get { return Box.CheckState; } set { EditValue = value == CheckState.Checked; } }
        public override string Text { get { return Box.Text; } set { Box.Text = value; Properties.Caption = value; } }
    }

    /// <summary>An on/off switch shown as a toggle button; EditValue is IsOn.</summary>
    public class ToggleSwitch : BaseEdit
    {
        bool showing;
        protected CheckBox Box => (CheckBox)inner;
        public ToggleSwitch()
        {
            Box.CheckedChanged += (s, e) => { UpdateText(); if (!showing) SetValueFromInner(Box.Checked); Toggled?.Invoke(this, EventArgs.Empty); Properties.RaiseToggled(this); };
            base.EditValue = false;
            UpdateText();
        }
        protected override void OnPropertiesChanged() { UpdateText(); }
        void UpdateText() { Box.Text = Box.Checked ? Properties.OnText : Properties.OffText; Box.Enabled = !Properties.ReadOnly; }
        protected override Control CreateInner() => new CheckBox { AutoSize = false };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemToggleSwitch();
        public new RepositoryItemToggleSwitch Properties => (RepositoryItemToggleSwitch)base.Properties;
        public event EventHandler Toggled;
        protected override void ShowValue(object value)
        {
            showing = true;
            try { Box.Checked = value is bool b ? b : value != null && value != DBNull.Value && Convert.ToBoolean(value); UpdateText(); }
            finally { showing = false; }
        }
        public bool IsOn { get { return Box.Checked; } set { EditValue = value; } }
    }

    /// <summary>Radio buttons made from Properties.Items; EditValue is the chosen item's Value.</summary>
    public class RadioGroup : BaseEdit
    {
        bool showing;
        protected FlowLayoutPanel Panel => (FlowLayoutPanel)inner;
        protected override void OnPropertiesChanged() { Rebuild(); }
        protected override Control CreateInner() => new FlowLayoutPanel { AutoScroll = false };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        public event EventHandler SelectedIndexChanged;
        void Rebuild()
        {
            Panel.Controls.Clear();
            // Only the difference between one column and any other value matters here. Any count
            // other than 1 becomes a single left-to-right flow that wraps by width. DevExpress
            // arranges the items in exactly the given number of columns.
            Panel.FlowDirection = Properties.Columns == 1 ? FlowDirection.TopDown : FlowDirection.LeftToRight;
            foreach (RadioGroupItem item in Properties.Items)
            {
                var rb = new RadioButton { Text = item.Description, AutoSize = true, Tag = item, Enabled = item.Enabled && !Properties.ReadOnly };
                rb.CheckedChanged += (s, e) =>
                {
                    if (showing || !rb.Checked) return;
                    SetValueFromInner(((RadioGroupItem)rb.Tag).Value);
                    SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                };
                Panel.Controls.Add(rb);
            }
            ShowValue(EditValue);
        }
        protected override void ShowValue(object value)
        {
            showing = true;
            try { foreach (RadioButton rb in Panel.Controls) rb.Checked = DX.SameValue(((RadioGroupItem)rb.Tag).Value, value) && value != null; }
            finally { showing = false; }
        }
        public int SelectedIndex
        {
            get { return Properties.Items.GetItemIndexByValue(EditValue); }
            set { EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null; SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
        }
    }

    /// <summary>A picture box; EditValue is the Image (or its bytes).</summary>
    public class PictureEdit : BaseEdit
    {
        protected PictureBox Box => (PictureBox)inner;
        protected override Control CreateInner() => new PictureBox { SizeMode = PictureBoxSizeMode.Zoom };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPictureEdit();
        public new RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)base.Properties;
        public Image Image { get { return Box.Image; } set { EditValue = value; } }
        /// <summary>
        /// SvgImage is stored but never shown in this stub; only an Image or image bytes in
        /// EditValue are displayed. DevExpress PictureEdit can display an SVG image.
        /// </summary>
        public SvgImage SvgImage { get; set; }
        protected override void ShowValue(object value)
        {
            if (value is Image i) Box.Image = i;
            else if (value is byte[] b && b.Length > 0) { try { Box.Image = Image.FromStream(new System.IO.MemoryStream(b)); } catch (ArgumentException) { Box.Image = null; } }
            else Box.Image = null;
        }
    }

    /// <summary>
    /// This stub has no spin buttons and does not step the value with the arrow keys. Value parses
    /// the current text, and text that is not a number gives 0. In DevExpress, SpinEdit keeps a
    /// decimal EditValue and adds spin buttons.
    /// </summary>
    public class SpinEdit : TextEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        public decimal Value { get { decimal.TryParse(Text, out var d); return d; } set { EditValue = value; } }
    }

    public class MarqueeProgressBarControl : BaseEdit
    {
        protected override Control CreateInner() => new ProgressBar { Style = ProgressBarStyle.Marquee, MarqueeAnimationSpeed = 30 };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMarqueeProgressBar();
        public new RepositoryItemMarqueeProgressBar Properties => (RepositoryItemMarqueeProgressBar)base.Properties;
    }

    // ===================== list boxes =====================

    public class ImageListBoxItem
    {
        public ImageListBoxItem() { }
        public ImageListBoxItem(object value) { Value = value; }
        public ImageListBoxItem(object value, int imageIndex) { Value = value; ImageIndex = imageIndex; }
        public ImageListBoxItem(object value, string description, int imageIndex) { Value = value; Description = description; ImageIndex = imageIndex; }
        public object Value { get; set; }
        public string Description { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object Tag { get; set; }
        public override string ToString() => Description ?? Convert.ToString(Value);
    }

    public class ListBoxDrawItemEventArgs : EventArgs
    {
        readonly Action defaultDraw;
        internal ListBoxDrawItemEventArgs(Graphics g, Rectangle bounds, int index, object item, DrawItemState state, AppearanceObject appearance, Action defaultDraw)
        { Graphics = g; Bounds = bounds; Index = index; Item = item; State = state; Appearance = appearance; this.defaultDraw = defaultDraw; Cache = new Utils.Drawing.GraphicsCache(g); }
        public Graphics Graphics { get; }
        public Utils.Drawing.GraphicsCache Cache { get; }
        public Rectangle Bounds { get; }
        public int Index { get; }
        public object Item { get; }
        public DrawItemState State { get; }
        public AppearanceObject Appearance { get; }
        public bool Handled { get; set; }
        public void DefaultDraw() { defaultDraw(); Handled = true; }
    }
    public delegate void ListBoxDrawItemEventHandler(object sender, ListBoxDrawItemEventArgs e);

    public class CustomizeTemplatedItemEventArgs : EventArgs
    {
        public CustomizeTemplatedItemEventArgs(TableLayout.ItemTemplateBase templatedItem, object value, int index) { TemplatedItem = templatedItem; Value = value; Index = index; }
        public TableLayout.ItemTemplateBase TemplatedItem { get; }
        public object Value { get; }
        public int Index { get; }
    }

    /// <summary>
    /// A list box over Items or DataSource. Each row shows the text of its template's fields (or
    /// the DisplayMember) and the captions of the visible context buttons at its right; a click on
    /// a caption raises ContextButtonClick.
    /// </summary>
    public class BaseListBoxControl : ListBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        readonly List<KeyValuePair<Rectangle, ContextItem>> hotButtons = new List<KeyValuePair<Rectangle, ContextItem>>();
        readonly List<int> hotIndex = new List<int>();
        public BaseListBoxControl()
        {
            DrawMode = DrawMode.OwnerDrawFixed;
            Appearance = new AppearanceObject(); DX.Hook(Appearance, this);
            IntegralHeight = false;
            // A one-pixel frame, as the skin draws: under Mono a list whose client area is lower
            // than one item scrolls past its last item on a click and throws.
            base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceHighlight { get; } = new AppearanceObject();
        public AppearanceObject AppearanceSelected { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public ContextItemCollection ContextButtons { get; } = new ContextItemCollection();
        public ContextItemCollectionOptions ContextButtonOptions { get; } = new ContextItemCollectionOptions();
        public List<TableLayout.ItemTemplateBase> Templates { get; } = new List<TableLayout.ItemTemplateBase>();
        public object StyleController { get; set; }
        public bool HotTrackItems { get; set; }
        public bool ItemAutoHeight { get; set; }
        public bool ShowFocusRect { get; set; }
        public BorderStyles BorderStyle { get; set; }
        public event ListBoxDrawItemEventHandler DrawItem;
        public event ContextItemClickEventHandler ContextButtonClick;
        public event ViewInfo.ListBoxControlContextButtonCustomizeEventHandler CustomizeContextItem;
        public override int ItemHeight { get { return base.ItemHeight; } set { base.ItemHeight = Math.Min(255, Math.Max(1, value)); } }
        public object GetItem(int index) => index >= 0 && index < Items.Count ? Items[index] : null;
        public new string GetItemText(object item)
        {
            var t = Templates.FirstOrDefault();
            if (t != null)
            {
                // The template's columns, rows, alignments and images are not laid out in this
                // stub. The non-empty field texts are joined by two spaces into one line, whereas
                // DevExpress places each element in its own table cell.
                var parts = t.Elements.Where(el => !string.IsNullOrEmpty(el.FieldName) && el.FieldName != "ImageMember").Select(el => Convert.ToString(DX.GetValue(item, el.FieldName))).Where(s => !string.IsNullOrEmpty(s));
                var txt = string.Join("  ", parts);
                if (txt.Length > 0) return txt;
            }
            return base.GetItemText(item);
        }
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            if (e.Index < 0 || e.Index >= Items.Count) return;
            var item = Items[e.Index];
            Action draw = () => DrawDefault(e, item);
            var args = new ListBoxDrawItemEventArgs(e.Graphics, e.Bounds, e.Index, item, e.State, Appearance, draw);
            DrawItem?.Invoke(this, args);
            if (!args.Handled) draw();
            base.OnDrawItem(e);
        }
        void DrawDefault(DrawItemEventArgs e, object item)
        {
            bool selected = (e.State & DrawItemState.Selected) != 0;
            var back = selected && !AppearanceSelected.BackColor.IsEmpty ? AppearanceSelected.BackColor : BackColor;
            using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, e.Bounds);
            var fore = selected && !AppearanceSelected.ForeColor.IsEmpty ? AppearanceSelected.ForeColor : ForeColor;
            var textRect = new Rectangle(e.Bounds.X + 6, e.Bounds.Y, e.Bounds.Width - 12, e.Bounds.Height);
            // context buttons at the right
            for (int k = hotButtons.Count - 1; k >= 0; k--) if (hotIndex[k] == e.Index) { hotButtons.RemoveAt(k); hotIndex.RemoveAt(k); }
            int right = e.Bounds.Right - 6;
            for (int i = ContextButtons.Count - 1; i >= 0; i--)
            {
                var ci = ContextButtons[i].Clone();
                CustomizeContextItem?.Invoke(this, new ViewInfo.ListBoxControlContextButtonCustomizeEventArgs(ci, item, e.Index));
                if (ci.Visibility == ContextItemVisibility.Hidden) continue;
                var cap = ci.PlainCaption;
                // A button with an image and no caption is drawn as its image in a frame.
                var img = ci.ImageOptionsCollection.ItemNormal;
                bool imageOnly = string.IsNullOrEmpty(cap) && (img.SvgImage != null || img.Image != null);
                if (string.IsNullOrEmpty(cap) && !imageOnly) continue;
                int side = Math.Max(8, Math.Min(e.Bounds.Height - 4, img.SvgImageSize.Height > 0 ? img.SvgImageSize.Height : 16));
                var sz = imageOnly ? new Size(side, side) : TextRenderer.MeasureText(cap, Font);
                var r = new Rectangle(right - sz.Width, e.Bounds.Y + (e.Bounds.Height - sz.Height) / 2, sz.Width, sz.Height);
                if (!ci.AppearanceNormal.BackColor.IsEmpty) using (var b = new SolidBrush(ci.AppearanceNormal.BackColor)) e.Graphics.FillRectangle(b, r);
                if (imageOnly)
                {
                    if (img.Image != null) e.Graphics.DrawImage(img.Image, r);
                    using (var p = new Pen(fore)) e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
                }
                else TextRenderer.DrawText(e.Graphics, cap, Font, r, ci.AppearanceNormal.ForeColor.IsEmpty ? fore : ci.AppearanceNormal.ForeColor);
                hotButtons.Add(new KeyValuePair<Rectangle, ContextItem>(r, ci)); hotIndex.Add(e.Index);
                right = r.Left - 8;
            }
            textRect.Width = Math.Max(0, right - textRect.X);
            TextRenderer.DrawText(e.Graphics, GetItemText(item), Font, textRect, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
        }
        protected override void OnMouseClick(MouseEventArgs e)
        {
            for (int i = 0; i < hotButtons.Count; i++)
            {
                if (!hotButtons[i].Key.Contains(e.Location)) continue;
                var idx = hotIndex[i];
                var ci = hotButtons[i].Value;
                if (ci.Enabled) ContextButtonClick?.Invoke(this, new ContextItemClickEventArgs(ci, GetItem(idx)) { ItemBounds = hotButtons[i].Key, ScreenPoint = PointToScreen(e.Location) });
                break;
            }
            base.OnMouseClick(e);
        }
        protected override void OnDataSourceChanged(EventArgs e) { hotButtons.Clear(); hotIndex.Clear(); base.OnDataSourceChanged(e); }
        // HotTrackItems selects the item under the mouse, as the real control's default hot-track mode does.
        protected override void OnMouseMove(MouseEventArgs e)
        {
            int i = HotTrackItems && SelectionMode != SelectionMode.None ? IndexFromPoint(e.Location) : -1;
            if (i >= 0 && i != SelectedIndex) SelectedIndex = i;
            base.OnMouseMove(e);
        }
    }
    public class ImageListBoxControl : BaseListBoxControl
    {
        /// <summary>
        /// ImageList and ImageMember are only stored, so this stub draws no item images. DevExpress
        /// ImageListBoxControl draws each item's image next to its text.
        /// </summary>
        public object ImageList { get; set; }
        public string ImageMember { get; set; }
    }

}

namespace DevExpress.XtraEditors.ViewInfo
{
    public class ListBoxControlContextButtonCustomizeEventArgs : EventArgs
    {
        public ListBoxControlContextButtonCustomizeEventArgs(ContextItem contextItem, object item, int index) { ContextItem = contextItem; Item = item; Index = index; }
        public ContextItem ContextItem { get; }
        public object Item { get; }
        public int Index { get; }
    }
    public delegate void ListBoxControlContextButtonCustomizeEventHandler(object sender, ListBoxControlContextButtonCustomizeEventArgs e);
}

namespace DevExpress.XtraEditors.TableLayout
{
    public class TableLength { public double Value { get; set; } public TableDefinitionLengthType Type { get; set; } }
    public enum TableDefinitionLengthType { Pixel, Star }
    public class TableColumnDefinition { public TableLength Length { get; } = new TableLength(); public int PaddingLeft { get; set; } public int PaddingRight { get; set; } }
    public class TableRowDefinition { public TableLength Length { get; } = new TableLength(); }
    public class TemplatedItemElementAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Selected { get; } = new AppearanceObject();
    }
    public class TemplatedItemElementImageOptions
    {
        public TileItemContentAlignment ImageAlignment { get; set; }
        public Size ImageSize { get; set; }
        public TileControlImageToTextAlignment ImageToTextAlignment { get; set; }
        public TileItemImageScaleMode ImageScaleMode { get; set; }
        public SvgImage SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public Image Image { get; set; }
    }
    public class TemplatedItemElement
    {
        public string FieldName { get; set; }
        public string Text { get; set; }
        public int ColumnIndex { get; set; }
        public int RowIndex { get; set; }
        public bool StretchHorizontal { get; set; }
        public bool StretchVertical { get; set; }
        public bool Visible { get; set; } = true;
        public TileItemContentAlignment TextAlignment { get; set; }
        public TemplatedItemElementAppearance Appearance { get; } = new TemplatedItemElementAppearance();
        public TemplatedItemElementImageOptions ImageOptions { get; } = new TemplatedItemElementImageOptions();
    }
    public class ItemTemplateBase
    {
        public string Name { get; set; }
        public List<TableColumnDefinition> Columns { get; } = new List<TableColumnDefinition>();
        public List<TableRowDefinition> Rows { get; } = new List<TableRowDefinition>();
        public List<TemplatedItemElement> Elements { get; } = new List<TemplatedItemElement>();
    }
}

namespace DevExpress.XtraEditors.Popup
{
    public class PopupBaseForm : Control
    {
        public Control CloseButton { get; } = new Control { Height = 16 };
    }
    public class PopupLookUpEditForm : PopupBaseForm { public int SelectedIndex { get; set; } }
    public class PopupGridLookUpEditForm : PopupBaseForm { }
}
