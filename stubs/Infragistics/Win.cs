// Stand-in for Infragistics WinForms (Infragistics.Win, Infragistics.Shared, AppStyling), not the
// vendor's code: appearances are plain property holders, value lists back the combo editors.
// Written from the callers in this tree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum GradientStyle { Default, None, Vertical, Horizontal, Elliptical }
    public enum GradientAlignment { Default, Element, Client, Form }
    public enum UIElementBorderStyle { Default, None, Dotted, Dashed, Solid, Inset, Raised, WindowsVista }
    public enum HAlign { Default, Left, Center, Right }
    public enum TextTrimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum HeaderStyle { Default, Standard, WindowsXPCommand, WindowsVista }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }
    public enum Alpha { Default, Opaque, Transparent }
    public enum DropDownStyle { Default, DropDown, DropDownList }

    /// <summary>Styling of an element: a plain holder that tells its owner when it changes.</summary>
    public class Appearance
    {
        private HAlign _textHAlign;
        private object _image;

        internal event EventHandler Changed;

        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public Color ForeColor { get; set; }
        public Color BorderColor { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public TextTrimming TextTrimming { get; set; }
        public Alpha ThemedElementAlpha { get; set; }
        public FontData FontData { get; } = new FontData();

        /// <summary>An Image, or an index into the owner's image list.</summary>
        public object Image { get => _image; set { _image = value; Changed?.Invoke(this, EventArgs.Empty); } }

        public HAlign TextHAlign { get => _textHAlign; set { _textHAlign = value; Changed?.Invoke(this, EventArgs.Empty); } }

        public string TextHAlignAsString
        {
            get => _textHAlign.ToString();
            set => TextHAlign = (HAlign)Enum.Parse(typeof(HAlign), value, true);
        }

        public string TextVAlignAsString { get; set; }

        internal DataGridViewContentAlignment? Alignment
        {
            get
            {
                switch (_textHAlign)
                {
                    case HAlign.Left: return DataGridViewContentAlignment.MiddleLeft;
                    case HAlign.Center: return DataGridViewContentAlignment.MiddleCenter;
                    case HAlign.Right: return DataGridViewContentAlignment.MiddleRight;
                    default: return null;
                }
            }
        }
    }

    public class FontData
    {
        public DefaultableBoolean Bold { get; set; }
        public string BoldAsString
        {
            get => Bold.ToString();
            set => Bold = (DefaultableBoolean)Enum.Parse(typeof(DefaultableBoolean), value, true);
        }
    }

    /// <summary>One entry of a value list: the value it stands for and the text it shows.</summary>
    public class ValueListItem
    {
        private string _displayText;

        public ValueListItem(object dataValue) { DataValue = dataValue; }

        public object DataValue { get; set; }
        public string DisplayText { get => _displayText ?? DataValue?.ToString() ?? string.Empty; set => _displayText = value; }

        public override string ToString() { return DisplayText; }
    }

    /// <summary>The items of a combo editor; kept in step with the combo box's own item list.</summary>
    public class ValueListItemsCollection : IEnumerable<ValueListItem>
    {
        private readonly ComboBox.ObjectCollection _items;

        internal ValueListItemsCollection(ComboBox.ObjectCollection items) { _items = items; }

        public int Count => _items.Count;

        /// <summary>Adds a value; a ValueListItem is taken as it is, anything else is wrapped.</summary>
        public ValueListItem Add(object dataValue)
        {
            var item = dataValue as ValueListItem ?? new ValueListItem(dataValue);
            _items.Add(item);
            return item;
        }

        public void Clear() { _items.Clear(); }

        public IEnumerator<ValueListItem> GetEnumerator()
        {
            foreach (ValueListItem item in _items) yield return item;
        }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}

namespace Infragistics.Shared
{
    /// <summary>Replacement texts for the controls' built-in strings.</summary>
    public class ResourceCustomizer
    {
        private readonly Dictionary<string, string> _strings = new Dictionary<string, string>();

        public void SetCustomizedString(string name, string value) { _strings[name] = value; }
        /// <summary>The string set under the name, else the grid's own.</summary>
        internal string Text(string name, string own) { return _strings.TryGetValue(name, out var s) && !string.IsNullOrEmpty(s) ? s : own; }
    }
}

namespace Infragistics.Win.AppStyling
{
    /// <summary>Application styling. Style libraries (.isl) are not applied here: the controls keep
    /// the WinForms look.</summary>
    public static class StyleManager
    {
        /// <summary>Loads a style library; answers whether the file was there.</summary>
        public static bool Load(string fileName) { return System.IO.File.Exists(fileName); }
    }
}

namespace Infragistics.Win.AppStyling.Styles
{
    internal static class NamespaceHolder { }
}
