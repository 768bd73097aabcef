// Stand-in for Infragistics WinForms editors (UltraWinEditors, UltraWinMaskedEdit, UltraWinToolTip),
// not the vendor's code: each editor is the nearest WinForms control (TextBox, CheckBox, ComboBox)
// with the value members its callers use. Written from the callers in this tree.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win
{
    /// <summary>The editor behind a control or a grid cell: its value and its text selection.</summary>
    public class EmbeddableEditorBase
    {
        private readonly Func<object> _get;
        private readonly Action<object> _set;
        private readonly TextBoxBase _box;

        internal EmbeddableEditorBase(Func<object> get, Action<object> set, TextBoxBase box)
        {
            _get = get; _set = set; _box = box;
        }

        public object Value { get => _get(); set => _set(value); }
        public void SelectAll() { _box?.SelectAll(); }
        public int SelectionStart { get => _box?.SelectionStart ?? 0; set { if (_box != null) _box.SelectionStart = value; } }
        public int SelectionLength { get => _box?.SelectionLength ?? 0; set { if (_box != null) _box.SelectionLength = value; } }
    }
}

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum AutoFillDate { None, Month, MonthAndYear, Year }
    public enum MaskedEditTabNavigation { NextControl, NextSection }
    public enum MaskMode { Raw, IncludeLiterals }
    public enum EditAsType { UseSpecifiedMask, String, Integer, Double, Currency, Date, Time, DateTime }

    /// <summary>A masked text field; the mask is kept, the text is free.</summary>
    public class UltraMaskedEdit : TextBox, ISupportInitialize
    {
        public string InputMask { get; set; }
        public MaskMode DisplayMode { get; set; }
        public EditAsType EditAs { get; set; }
        public object Value { get => Text; set => Text = value == null || value == DBNull.Value ? string.Empty : value.ToString(); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinEditors
{
    /// <summary>Text editor: a TextBox with a Value.</summary>
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public Appearance Appearance { get; set; } = new Appearance();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Number editor: a TextBox whose Value is the number typed, or null when empty and nullable.</summary>
    public class UltraNumericEditor : TextBox, ISupportInitialize
    {
        public bool Nullable { get; set; }
        public string NullText { get; set; }
        public MaskMode MaskClipMode { get; set; }
        public MaskMode MaskDisplayMode { get; set; }
        public char PromptChar { get; set; } = '_';

        /// <summary>The whole number (or decimal) typed; empty text is null when nullable, else 0.</summary>
        public object Value
        {
            get
            {
                string t = Text.Trim();
                if (int.TryParse(t, NumberStyles.Integer, CultureInfo.CurrentCulture, out int i)) return i;
                if (decimal.TryParse(t, NumberStyles.Number, CultureInfo.CurrentCulture, out decimal d)) return d;
                return Nullable ? null : (object)0;
            }
            set => Text = value == null || value == DBNull.Value ? string.Empty : Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        public event EventHandler ValueChanged;
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ValueChanged?.Invoke(this, e); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Date editor: a TextBox that reads and writes its text as a date in the current
    /// culture, masked by its short date. Value is null while the text is no whole date between
    /// MinDate and MaxDate; on leaving, a partial date gets the parts that AutoFillDate fills from
    /// today, and other such text gives way to the date that stood when the box was entered or
    /// that the program set since (or empty text), as the masked editor refuses it.</summary>
    public class UltraDateTimeEditor : TextBox, ISupportInitialize
    {
        private DateTime _minDate = new DateTime(1753, 1, 1);
        private DateTime _maxDate = new DateTime(9998, 12, 31);
        private EmbeddableEditorBase _editor;
        private string _lastText = string.Empty;

        public string MaskInput { get; set; }
        public string FormatString { get; set; }
        public char PromptChar { get; set; } = '_';
        public bool Nullable { get; set; } = true;
        public AutoFillDate AutoFillDate { get; set; }
        public MaskedEditTabNavigation TabNavigation { get; set; }
        public DateTime MinDate { get => _minDate; set => _minDate = value; }
        public DateTime MaxDate { get => _maxDate; set => _maxDate = value; }
        public EmbeddableEditorBase Editor => _editor ?? (_editor = new EmbeddableEditorBase(() => Value, v => Value = v, this));

        public object Value
        {
            get
            {
                // The masked editor takes a whole date only (a half-typed one is no date).
                if (DateTime.TryParseExact(Text, new[] { "d", "g", "G" }, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out DateTime d) && InRange(d)) return d;
                return null;
            }
            set
            {
                if (value == null || value == DBNull.Value) Text = string.Empty;
                else
                {
                    DateTime d = Convert.ToDateTime(value, CultureInfo.CurrentCulture);
                    string format = !string.IsNullOrEmpty(FormatString) ? FormatString
                        : ShowsTime ? "g" : "d";
                    Text = d.ToString(format, CultureInfo.CurrentCulture);
                }
                _lastText = Text;
            }
        }

        private bool ShowsTime => MaskInput != null && MaskInput.Contains("hh");

        /// <summary>Within MinDate..MaxDate; a box without time compares MinDate's day.</summary>
        private bool InRange(DateTime d) => d >= (ShowsTime ? _minDate : _minDate.Date) && d <= _maxDate;

        /// <summary>The date that a partial text gives with the parts AutoFillDate fills from today:
        /// Year fills the year of a month and day, MonthAndYear also the month and year of a day
        /// alone; null when the text is no such partial date or the date is out of range.</summary>
        private DateTime? AutoFilled()
        {
            DateTimeFormatInfo format = CultureInfo.CurrentCulture.DateTimeFormat;
            string[] parts = Text.Trim().Split(new[] { format.DateSeparator }, StringSplitOptions.None);
            int[] n = new int[parts.Length];
            for (int i = 0; i < parts.Length; i++)
                if (!int.TryParse(parts[i], NumberStyles.None, CultureInfo.CurrentCulture, out n[i])) return null;
            DateTime today = DateTime.Today;
            bool monthFirst = format.ShortDatePattern.IndexOf('M') < format.ShortDatePattern.IndexOf('d');
            int day, month;
            if (parts.Length == 2 && (AutoFillDate == AutoFillDate.Year || AutoFillDate == AutoFillDate.MonthAndYear))
            {
                month = monthFirst ? n[0] : n[1];
                day = monthFirst ? n[1] : n[0];
            }
            else if (parts.Length == 1 && AutoFillDate == AutoFillDate.MonthAndYear) { month = today.Month; day = n[0]; }
            else return null;
            if (month < 1 || month > 12 || day < 1 || day > DateTime.DaysInMonth(today.Year, month)) return null;
            DateTime filled = new DateTime(today.Year, month, day);
            return InRange(filled) ? filled : (DateTime?)null;
        }

        /// <summary>The date shown, or MinDate while the editor is empty.</summary>
        public DateTime DateTime
        {
            get => Value is DateTime d ? d : _minDate;
            set => Value = value;
        }

        public event EventHandler ValueChanged;
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ValueChanged?.Invoke(this, e); }
        protected override void OnLeave(EventArgs e)
        {
            if (Text.Trim() != "" && Value == null)
            {
                DateTime? filled = AutoFilled();
                if (filled != null) Value = filled.Value; else Text = _lastText;
            }
            _lastText = Text;
            base.OnLeave(e);
        }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Check box editor.</summary>
    public class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        public new Appearance Appearance { get; set; } = new Appearance();
        public Color BackColorInternal { get => BackColor; set => BackColor = value; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Combo editor over a value list: Items are ValueListItems, Value is the selected
    /// item's DataValue.</summary>
    public class UltraComboEditor : ComboBox, ISupportInitialize
    {
        private readonly ValueListItemsCollection _items;
        private DropDownStyle _dropDownStyle;

        public UltraComboEditor() { _items = new ValueListItemsCollection(base.Items); }

        public new ValueListItemsCollection Items => _items;

        public new AutoCompleteMode AutoCompleteMode
        {
            get => Conversions.FromWinForms(base.AutoCompleteMode);
            set => base.AutoCompleteMode = Conversions.ToWinForms(value);
        }

        public new DropDownStyle DropDownStyle
        {
            get => _dropDownStyle;
            set
            {
                _dropDownStyle = value;
                base.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            }
        }

        public new ValueListItem SelectedItem { get => base.SelectedItem as ValueListItem; set => base.SelectedItem = value; }

        /// <summary>The DataValue of the item whose text is shown, else the text; setting it selects
        /// the item holding that value (or showing that text), else shows the value as text.</summary>
        public object Value
        {
            get
            {
                if (SelectedItem != null && SelectedItem.DisplayText == Text) return SelectedItem.DataValue;
                foreach (ValueListItem item in _items)
                    if (item.DisplayText == Text) return item.DataValue;
                return Text.Length == 0 ? null : Text;
            }
            set
            {
                foreach (ValueListItem item in _items)
                    if (Equals(item.DataValue, value)) { SelectedItem = item; return; }
                foreach (ValueListItem item in _items)
                    if (value != null && item.DisplayText == value.ToString()) { SelectedItem = item; return; }
                SelectedIndex = -1;
                Text = value?.ToString() ?? string.Empty;
            }
        }

        public event EventHandler ValueChanged;
        public event EventHandler AfterDropDown;

        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); ValueChanged?.Invoke(this, e); }
        protected override void OnDropDown(EventArgs e) { base.OnDropDown(e); AfterDropDown?.Invoke(this, e); }

        /// <summary>Clears the text and the selection (the items stay).</summary>
        public void Clear() { SelectedIndex = -1; Text = string.Empty; }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    internal static class Conversions
    {
        internal static System.Windows.Forms.AutoCompleteMode ToWinForms(AutoCompleteMode mode)
        {
            switch (mode)
            {
                case AutoCompleteMode.Append: return System.Windows.Forms.AutoCompleteMode.Append;
                case AutoCompleteMode.Suggest: return System.Windows.Forms.AutoCompleteMode.Suggest;
                case AutoCompleteMode.SuggestAppend: return System.Windows.Forms.AutoCompleteMode.SuggestAppend;
                default: return System.Windows.Forms.AutoCompleteMode.None;
            }
        }

        internal static AutoCompleteMode FromWinForms(System.Windows.Forms.AutoCompleteMode mode)
        {
            switch (mode)
            {
                case System.Windows.Forms.AutoCompleteMode.Append: return AutoCompleteMode.Append;
                case System.Windows.Forms.AutoCompleteMode.Suggest: return AutoCompleteMode.Suggest;
                case System.Windows.Forms.AutoCompleteMode.SuggestAppend: return AutoCompleteMode.SuggestAppend;
                default: return AutoCompleteMode.None;
            }
        }
    }
}

namespace Infragistics.Win.UltraWinToolTip
{
    public enum ToolTipTextStyle { Default, Raw, Formatted }

    public class UltraToolTipInfo
    {
        public string ToolTipTextFormatted { get; set; }
        public ToolTipTextStyle ToolTipTextStyle { get; set; }
    }

    /// <summary>Tool tips over a WinForms ToolTip; formatted text shows with its tags removed.</summary>
    public class UltraToolTipManager : Component
    {
        private readonly ToolTip _tip = new ToolTip();

        public int AutoPopDelay { get => _tip.AutoPopDelay; set => _tip.AutoPopDelay = value; }

        public void SetUltraToolTip(Control control, UltraToolTipInfo info)
        {
            string text = info?.ToolTipTextFormatted == null ? null
                : System.Text.RegularExpressions.Regex.Replace(info.ToolTipTextFormatted.Replace("<br/>", "\n").Replace("<br />", "\n"), "<[^>]+>", string.Empty);
            _tip.SetToolTip(control, text);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _tip.Dispose();
            base.Dispose(disposing);
        }
    }
}
