// Stand-in for DevExpress WinForms (not the vendor's code): the editors' settings and events
// (DevExpress.XtraEditors.Repository) and their helper types (DevExpress.XtraEditors.Controls).
// A repository item is what an editor's Properties returns, and what a grid column uses to make
// its cell editor. Only the members the program uses.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, DropDown, Ellipsis, Undo, Redo, Delete, Plus, Minus, OK, Search, Clear, Combo, Separator }
    public enum PaintStyles { Default, Light }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, UltraFlat, Style3D, Office2003 }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum SearchMode { None, AutoComplete, AutoFilter, AutoSearch, AutoSuggest }
    public enum BestFitMode { None, BestFit, BestFitResizePopup }
    public enum ExceptionMode { Default, DisplayError, ThrowException, NoAction, Ignore }
    public enum PopupCloseMode { Normal, Cancel, Immediate, ButtonClick }

    public class EditorButtonImageOptions : BaseImageOptions { }

    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        /// <summary>
        /// The shortcut, the four appearances, the super tooltip and the tooltip anchor are
        /// accepted but not stored in this stub, whereas DevExpress keeps them on the button.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, EditorButtonImageOptions imageOptions, KeyShortcut shortcut, SerializableAppearanceObject appearance, SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed, SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, Utils.SuperToolTip superTip, ToolTipAnchor toolTipAnchor)
        {
            Kind = kind; Caption = caption; Width = width; Enabled = enabled; Visible = visible; IsLeft = isLeft; Tag = tag; ToolTip = toolTip;
            if (imageOptions != null) ImageOptions = imageOptions;
        }
        /// <summary>
        /// Image location, shortcut, appearance, super tooltip and image transparency are ignored
        /// in this stub; only the image is put into ImageOptions. DevExpress keeps all of them.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, ImageLocation imageLocation, Image image, KeyShortcut shortcut, SerializableAppearanceObject appearance, string toolTip, object tag, Utils.SuperToolTip superTip, bool enableImageTransparency)
        {
            Kind = kind; Caption = caption; Width = width; Enabled = enabled; Visible = visible; IsLeft = isLeft; Tag = tag; ToolTip = toolTip;
            ImageOptions.Image = image;
        }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; }
        public int Width { get; set; } = -1;
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool IsLeft { get; set; }
        public object Tag { get; set; }
        public string ToolTip { get; set; }
        public EditorButtonImageOptions ImageOptions { get; set; } = new EditorButtonImageOptions();
        public int Index { get; internal set; }
    }

    public class EditorButtonCollection : Collection<EditorButton>
    {
        internal event Action Changed;
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) Add(b); }
        protected override void InsertItem(int index, EditorButton item) { base.InsertItem(index, item); Renumber(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Renumber(); }
        protected override void ClearItems() { base.ClearItems(); Renumber(); }
        void Renumber() { for (int i = 0; i < Count; i++) this[i].Index = i; Changed?.Invoke(); }
        public EditorButton this[string caption] { get { foreach (var b in this) if (b.Caption == caption) return b; return null; } }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }

    public class CloseUpEventArgs : EventArgs
    {
        public CloseUpEventArgs(object value, bool acceptValue) { Value = value; AcceptValue = acceptValue; }
        public object Value { get; set; }
        public bool AcceptValue { get; set; }
        public PopupCloseMode CloseMode { get; set; }
    }
    public delegate void CloseUpEventHandler(object sender, CloseUpEventArgs e);
    public class ClosedEventArgs : CancelEventArgs
    {
        public ClosedEventArgs(PopupCloseMode closeMode) { CloseMode = closeMode; }
        public PopupCloseMode CloseMode { get; }
    }
    public delegate void ClosedEventHandler(object sender, ClosedEventArgs e);

    public class QueryProcessKeyEventArgs : EventArgs
    {
        public QueryProcessKeyEventArgs(Keys keyData) { KeyData = keyData; }
        public Keys KeyData { get; }
    }
    public delegate void QueryProcessKeyEventHandler(object sender, QueryProcessKeyEventArgs e);

    public class LookUpEditAutoSearchCompleteEventArgs : EventArgs
    {
        public LookUpEditAutoSearchCompleteEventArgs(string text) { Text = text; }
        public string Text { get; }
        public bool Handled { get; set; }
    }
    public delegate void LookUpEditAutoSearchCompleteEventHandler(object sender, LookUpEditAutoSearchCompleteEventArgs e);
    public class LookUpEditAutoSuggestCompleteEventArgs : EventArgs
    {
        public LookUpEditAutoSuggestCompleteEventArgs(string text) { Text = text; }
        public string Text { get; }
        public object DataSource { get; set; }
        public bool Handled { get; set; }
        /// <summary>The matching rows; filled by the editor from its list.</summary>
        public System.Threading.Tasks.Task<List<object>> QuerySuggestions { get; set; } = System.Threading.Tasks.Task.FromResult(new List<object>());
    }
    public delegate void LookUpEditAutoSuggestCompleteEventHandler(object sender, LookUpEditAutoSuggestCompleteEventArgs e);

    public class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public BaseContainerValidateEditorEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
    }
    public delegate void BaseContainerValidateEditorEventHandler(object sender, BaseContainerValidateEditorEventArgs e);

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo() { }
        public LookUpColumnInfo(string fieldName) { FieldName = fieldName; }
        public LookUpColumnInfo(string fieldName, string caption) { FieldName = fieldName; Caption = caption; }
        public LookUpColumnInfo(string fieldName, string caption, int width) : this(fieldName, caption) { Width = width; }
        public LookUpColumnInfo(string fieldName, int width) : this(fieldName) { Width = width; }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment)
            : this(fieldName, caption, width) { FormatType = formatType; FormatString = formatString; Visible = visible; Alignment = alignment; }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment, Data.ColumnSortOrder sortOrder)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment) { SortOrder = sortOrder; }
        /// <summary>
        /// allowSort is dropped in this stub, and the column has no AllowSort member, unlike the
        /// DevExpress LookUpColumnInfo.
        /// </summary>
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment, Data.ColumnSortOrder sortOrder, DefaultBoolean allowSort)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment, sortOrder) { }
        public string FieldName { get; set; }
        public string Caption { get; set; }
        public int Width { get; set; }
        public bool Visible { get; set; } = true;
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; }
        public HorzAlignment Alignment { get; set; }
        public Data.ColumnSortOrder SortOrder { get; set; }
    }
    public class LookUpColumnInfoCollection : Collection<LookUpColumnInfo>
    {
        public void AddRange(LookUpColumnInfo[] columns) { foreach (var c in columns) Add(c); }
        public LookUpColumnInfo this[string fieldName] { get { foreach (var c in this) if (c.FieldName == fieldName) return c; return null; } }
    }

    public class ComboBoxItemCollection : Collection<object>
    {
        internal event Action Changed;
        public void AddRange(object[] items) { foreach (var i in items) base.InsertItem(Count, i); Changed?.Invoke(); }
        public void AddRange(ICollection items) { foreach (var i in items) base.InsertItem(Count, i); Changed?.Invoke(); }
        protected override void InsertItem(int index, object item) { base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
        /// <summary>
        /// BeginUpdate does nothing in this stub, so each insert, removal or clear before EndUpdate
        /// still raises Changed at once. DevExpress holds those notices until EndUpdate. EndUpdate
        /// here only raises one more notice.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { Changed?.Invoke(); }
    }

    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { Enabled = enabled; }
        public RadioGroupItem(object value, string description, bool enabled, object tag) : this(value, description, enabled) { Tag = tag; }
        public RadioGroupItem(object value, string description, bool enabled, object tag, string accessibleName) : this(value, description, enabled, tag) { }
        public object Value { get; set; }
        public string Description { get; set; }
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
    }
    public class RadioGroupItemCollection : Collection<RadioGroupItem>
    {
        internal event Action Changed;
        public void AddRange(RadioGroupItem[] items) { foreach (var i in items) base.InsertItem(Count, i); Changed?.Invoke(); }
        protected override void InsertItem(int index, RadioGroupItem item) { base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
        public int GetItemIndexByValue(object value) { for (int i = 0; i < Count; i++) if (DX.SameValue(this[i].Value, value)) return i; return -1; }
    }
}

namespace DevExpress.Utils
{
    /// <summary>
    /// This class has no members in this stub, while the DevExpress SuperToolTip holds title,
    /// content and footer items.
    /// </summary>
    public class SuperToolTip { }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }
    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarView { Default, Classic, TouchUI, Fluent }

    /// <summary>Settings and events of an editor. The editor that owns it applies the settings when they change.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        BaseEdit owner;
        bool readOnly; BorderStyles borderStyle;
        internal void SetOwner(BaseEdit edit) { owner = edit; }
        internal void NotifyChanged() { owner?.PropertiesChanged(); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDropDown { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; NotifyChanged(); } }
        public BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; NotifyChanged(); } }
        public bool AutoHeight { get; set; } = true;
        public bool AllowFocused { get; set; } = true;
        public string NullText { get; set; } = "";
        public string Name { get; set; }
        public object Tag { get; set; }
        public DefaultBoolean AllowNullInput { get; set; }
        public Padding Padding { get; set; }
        public ExceptionMode ExceptionMode { get; set; }
        public bool BeepOnError { get; set; }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler Enter;
        public event EventHandler Leave;
        public event EventHandler Click;
        public event CancelEventHandler Validating;
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        internal void RaiseEditValueChanged(object sender) { EditValueChanged?.Invoke(sender, EventArgs.Empty); }
        internal void RaiseEditValueChanging(object sender, ChangingEventArgs e) { EditValueChanging?.Invoke(sender, e); }
        internal void RaiseKeyDown(object sender, KeyEventArgs e) { KeyDown?.Invoke(sender, e); }
        internal void RaiseKeyUp(object sender, KeyEventArgs e) { KeyUp?.Invoke(sender, e); }
        internal void RaiseKeyPress(object sender, KeyPressEventArgs e) { KeyPress?.Invoke(sender, e); }
        internal void RaiseEnter(object sender) { Enter?.Invoke(sender, EventArgs.Empty); }
        internal void RaiseLeave(object sender) { Leave?.Invoke(sender, EventArgs.Empty); }
        internal void RaiseClick(object sender) { Click?.Invoke(sender, EventArgs.Empty); }
        internal void RaiseValidating(object sender, CancelEventArgs e) { Validating?.Invoke(sender, e); }
        internal void RaiseButtonClick(object sender, ButtonPressedEventArgs e) { ButtonClick?.Invoke(sender, e); }
        internal void RaiseButtonPressed(object sender, ButtonPressedEventArgs e) { ButtonPressed?.Invoke(sender, e); }
        /// <summary>Makes an editor that uses this item as its Properties (a grid cell editor).</summary>
        public virtual BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new TextEdit());
        public virtual string GetDisplayText(object editValue) => DisplayFormat.GetDisplayText(editValue);
        /// <summary>
        /// Assign has an empty body in this stub, so nothing is copied from the given item.
        /// DevExpress copies that item's settings into this one.
        /// </summary>
        public virtual void Assign(RepositoryItem item) { }
        /// <summary>
        /// BeginUpdate is empty in this stub, so every setter that calls NotifyChanged still
        /// reaches the owning editor at once. DevExpress defers those updates until EndUpdate.
        /// EndUpdate here only sends one more notice to the owner.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { NotifyChanged(); }
        /// <summary>
        /// BeginInit likewise suspends nothing in this stub, unlike DevExpress. EndInit only sends
        /// a change notice to the owner.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { NotifyChanged(); }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        bool useSystemPasswordChar; char passwordChar; int maxLength; TextEditStyles textEditStyle;
        public bool UseSystemPasswordChar { get { return useSystemPasswordChar; } set { useSystemPasswordChar = value; NotifyChanged(); } }
        public char PasswordChar { get { return passwordChar; } set { passwordChar = value; NotifyChanged(); } }
        public int MaxLength { get { return maxLength; } set { maxLength = value; NotifyChanged(); } }
        public TextEditStyles TextEditStyle { get { return textEditStyle; } set { textEditStyle = value; NotifyChanged(); } }
        public CharacterCasing CharacterCasing { get; set; }
        string nullValuePrompt;
        public string NullValuePrompt { get { return nullValuePrompt; } set { nullValuePrompt = value; NotifyChanged(); } }
        public bool ValidateOnEnterKey { get; set; }
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new TextEdit());
    }
    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public ScrollBars ScrollBars { get; set; }
        public bool WordWrap { get; set; } = true;
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new MemoEdit());
    }
    public class RepositoryItemSpinEdit : RepositoryItemTextEdit
    {
        public decimal MinValue { get; set; }
        public decimal MaxValue { get; set; }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new SpinEdit());
    }
    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public RepositoryItemButtonEdit() { Buttons.Changed += NotifyChanged; Buttons.Add(new EditorButton()); }
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new ButtonEdit());
    }
    public class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        public RepositoryItemPopupBase() { Buttons.Clear(); Buttons.Add(new EditorButton(ButtonPredefines.Combo)); }
        public bool PopupSizeable { get; set; }
        public ShowDropDown ShowDropDown { get; set; }
        public PopupWidthMode PopupWidthMode { get; set; }
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public event CancelEventHandler QueryCloseUp;
        public event CloseUpEventHandler CloseUp;
        public event ClosedEventHandler Closed;
        public event QueryProcessKeyEventHandler QueryProcessKey;
        internal void RaisePopup(object sender) { Popup?.Invoke(sender, EventArgs.Empty); }
        internal void RaiseQueryPopUp(object sender, CancelEventArgs e) { QueryPopUp?.Invoke(sender, e); }
        internal void RaiseCloseUp(object sender, CloseUpEventArgs e) { CloseUp?.Invoke(sender, e); }
        internal void RaiseClosed(object sender, ClosedEventArgs e) { Closed?.Invoke(sender, e); }
    }
    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        object dataSource; string displayMember = "", valueMember = "";
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                if (dataSource is IBindingList ob) ob.ListChanged -= OnListChanged;
                dataSource = value;
                if (dataSource is IBindingList nb) nb.ListChanged += OnListChanged;
                NotifyChanged();
            }
        }
        void OnListChanged(object sender, ListChangedEventArgs e) { if (e.ListChangedType != ListChangedType.ItemChanged) NotifyChanged(); }
        public string DisplayMember { get { return displayMember; } set { displayMember = value ?? ""; NotifyChanged(); } }
        public string ValueMember { get { return valueMember; } set { valueMember = value ?? ""; NotifyChanged(); } }
        public int DropDownRows { get; set; } = 7;
        public BestFitMode BestFitMode { get; set; }
        public int BestFitRowCount { get; set; }
        public bool ShowHeader { get; set; } = true;
        public bool ShowFooter { get; set; } = true;
        public int ColumnIndent { get; set; }
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
        public event LookUpEditAutoSearchCompleteEventHandler AutoSearchComplete;
        public event LookUpEditAutoSuggestCompleteEventHandler AutoSuggestComplete;
        /// <summary>Typed text searches the list (a search mode is set and the text editor shown).</summary>
        internal virtual bool SearchesTypedText => false;
        /// <summary>Typed text that no row's display text starts with stays as the value.</summary>
        internal virtual bool KeepsTypedText => false;
        /// <summary>The display text of a value: its row's DisplayMember, or NullText.</summary>
        public override string GetDisplayText(object editValue)
        {
            var list = DX.ToList(DataSource);
            if (list != null)
                foreach (var r in list)
                    if (DX.SameValue(DX.GetValue(r, ValueMember), editValue)) return Convert.ToString(DX.GetValue(r, DisplayMember));
            return editValue == null || editValue == DBNull.Value ? NullText : Convert.ToString(editValue);
        }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new LookUpEdit());
    }
    public class RepositoryItemLookUpEdit : RepositoryItemLookUpEditBase
    {
        public SearchMode SearchMode { get; set; }
        public bool UseDropDownRowsAsMaxCount { get; set; }
        public DefaultBoolean AcceptEditorTextAsNewValue { get; set; }
        internal override bool SearchesTypedText => SearchMode != SearchMode.None && TextEditStyle == TextEditStyles.Standard;
        internal override bool KeepsTypedText => SearchMode == SearchMode.AutoSuggest || AcceptEditorTextAsNewValue == DefaultBoolean.True;
        /// <summary>A column for each property of the data source's rows.</summary>
        public void PopulateColumns()
        {
            Columns.Clear();
            foreach (PropertyDescriptor p in System.Windows.Forms.ListBindingHelper.GetListItemProperties(DataSource)) Columns.Add(new LookUpColumnInfo(p.Name, p.DisplayName));
        }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new LookUpEdit());
    }
    public class RepositoryItemGridLookUpEditBase : RepositoryItemLookUpEditBase
    {
        public XtraGrid.Views.Grid.GridView View { get; set; } = new XtraGrid.Views.Grid.GridView();
        public GridLookUpSearchMode SearchMode { get; set; }
        internal override bool SearchesTypedText => SearchMode != GridLookUpSearchMode.None && TextEditStyle == TextEditStyles.Standard;
        internal override bool KeepsTypedText => SearchMode == GridLookUpSearchMode.AutoSuggest;
        public FindMode FindMode { get; set; }
        public void PopulateViewColumns()
        {
            var list = DX.ToList(DataSource);
            View.Columns.Clear();
            if (list is System.Data.DataView dv) foreach (System.Data.DataColumn c in dv.Table.Columns) View.Columns.AddVisible(c.ColumnName, c.Caption);
            else if (list is ITypedList tl) foreach (PropertyDescriptor p in tl.GetItemProperties(null)) View.Columns.AddVisible(p.Name, p.DisplayName);
            else if (list != null) foreach (PropertyDescriptor p in System.Windows.Forms.ListBindingHelper.GetListItemProperties(list)) View.Columns.AddVisible(p.Name, p.DisplayName);
        }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new GridLookUpEdit());
    }
    public class RepositoryItemGridLookUpEdit : RepositoryItemGridLookUpEditBase
    {
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new GridLookUpEdit());
    }
    public class RepositoryItemSearchLookUpEdit : RepositoryItemGridLookUpEditBase
    {
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new SearchLookUpEdit());
    }
    public class RepositoryItemComboBox : RepositoryItemPopupBase
    {
        public RepositoryItemComboBox() { Items.Changed += NotifyChanged; }
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
        public bool Sorted { get; set; }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new ComboBoxEdit());
    }
    public class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        public DateTime MinValue { get; set; }
        public DateTime MaxValue { get; set; }
        public DefaultBoolean CalendarTimeEditing { get; set; }
        public CalendarView CalendarView { get; set; }
        public DefaultBoolean VistaDisplayMode { get; set; }
        public RepositoryItemButtonEdit CalendarTimeProperties { get; } = new RepositoryItemButtonEdit();
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new DateEdit());
    }
    public class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption;
        public string Caption { get { return caption; } set { caption = value; NotifyChanged(); } }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new CheckEdit());
    }
    public class RepositoryItemToggleSwitch : RepositoryItemCheckEdit
    {
        string onText = "On", offText = "Off";
        public string OnText { get { return onText; } set { onText = value; NotifyChanged(); } }
        public string OffText { get { return offText; } set { offText = value; NotifyChanged(); } }
        public event EventHandler Toggled;
        internal void RaiseToggled(object sender) { Toggled?.Invoke(sender, EventArgs.Empty); }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new ToggleSwitch());
    }
    public class RepositoryItemRadioGroup : RepositoryItem
    {
        int columns;
        public RepositoryItemRadioGroup() { Items.Changed += NotifyChanged; }
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
        public int Columns { get { return columns; } set { columns = value; NotifyChanged(); } }
        public RadioGroupItemsLayout ItemsLayout { get; set; }
        public int ColumnIndent { get; set; }
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new RadioGroup());
    }
    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public PictureSizeMode SizeMode { get; set; }
        public bool ShowMenu { get; set; } = true;
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new PictureEdit());
    }
    public enum PictureSizeMode { Clip, Stretch, Zoom, StretchHorizontal, StretchVertical, Squeeze }
    public class RepositoryItemMarqueeProgressBar : RepositoryItem
    {
        public int MarqueeAnimationSpeed { get; set; } = 100;
    }

    public class RepositoryItemCollection : Collection<RepositoryItem>
    {
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
    }
    public class PersistentRepository : Component
    {
        public PersistentRepository() { }
        public PersistentRepository(IContainer container) { container?.Add(this); }
        public RepositoryItemCollection Items { get; } = new RepositoryItemCollection();
    }
}
