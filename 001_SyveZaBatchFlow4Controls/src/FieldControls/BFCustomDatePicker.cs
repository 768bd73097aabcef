/*
 * A date editor that builds its input mask and tooltip from the current culture and adds keyboard
 * shortcuts. InitCultureSettings decides from the short date pattern whether day comes before
 * month. It reruns when ShowTime changes, when the session language changes and when the Windows
 * locale changes. The KeyPress handler first feeds a short hotkey buffer that turns sequences such
 * as q2 or uh1 into quarter and half-year dates. It then handles single-key shortcuts and caps
 * typed day and month digits. Every shortcut date passes through SetControlValue, and focus then
 * moves on with a Tab.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Syveza.SharedSession;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinMaskedEdit;
using Infragistics.Win.UltraWinToolTip;

namespace SyveZa.BatchFlow4.Controls.FieldControls
{
    public class BFCustomDatePicker : UltraDateTimeEditor
    {
        #region Variables

        private readonly UltraToolTipManager _tooltipManager = new UltraToolTipManager();

        private string _customFormat;
        private DateTimePickerFormat? _format = DateTimePickerFormat.Short;

        /// <summary>
        /// Collects recent keystrokes from _allowedHotkeyChars, at most three, until they spell a
        /// quarter or half-year code.
        /// </summary>
        private string _hotkeyBuffer = string.Empty;

        /// <summary>
        /// True when the middle part of the short date pattern holds the month, which the code
        /// treats as day-first input.
        /// </summary>
        private bool dateIsDMY;
        private bool dateIsYearFirst;
        private string dateSeparator;

        /// <summary>
        /// Only these lowercase characters are kept in the buffer; any other key, uppercase letters
        /// included, empties it.
        /// </summary>
        private string _allowedHotkeyChars = "uqh1234";

        private bool _showCheckBox;
        private bool _showUpDown;
        private bool _showTime; // show hours/minutes/seconds

        /// <summary>
        /// Kept so Dispose can detach it; SystemEvents is static and would otherwise keep the
        /// control reachable.
        /// </summary>
        private Microsoft.Win32.UserPreferenceChangedEventHandler _userPreferenceChangedHandler;

        #endregion

        #region Properties

        /// <summary>
        /// Public so outside code can read or reset the pending hotkey sequence.
        /// </summary>
        public string HotkeyBuffer
        {
            get => _hotkeyBuffer;
            set => _hotkeyBuffer = value;
        }

        [Obsolete("Not to be used. Has no effect in the BFCustomDatePicker.")]
        public bool Checked
        {
            get => (Value != null);
        }

        [Obsolete("Not to be used. Has no effect in the BFCustomDatePicker.")]
        public new string CustomFormat
        {
            get => _customFormat;
            set => _customFormat = value;
        }

        [Obsolete("Not to be used. Has no effect in the BFCustomDatePicker.")]
        public DateTimePickerFormat? Format
        {
            get => _format;
            set => _format = value;
        }


        [Obsolete("Not to be used. Has no effect in the BFCustomDatePicker.")]
        public bool ShowCheckBox
        {
            get => _showCheckBox;
            set => _showCheckBox = value;
        }

        [Obsolete("Not to be used. Has no effect in the BFCustomDatePicker.")]
        public bool ShowUpDown
        {
            get => _showUpDown;
            set => _showUpDown = value;
        }

        /// <summary>
        ///     Показывать время
        /// </summary>
        public bool ShowTime
        {
            get => _showTime;
            // Setting it rebuilds the mask, so switching between date-only and date-time input
            // takes effect at once.
            set
            {
                _showTime = value;
                InitCultureSettings();
            }
        }

        /// <summary>
        /// Hides the base member; true whenever Value is non-null.
        /// </summary>
        public new bool HasValue
        {
            get => (Value != null);
        }

        #endregion

        #region Constructor

        public BFCustomDatePicker()
        {
            AutoSize = true;
            AutoFillDate = AutoFillDate.MonthAndYear;
            FormatString = "";
            TabNavigation = MaskedEditTabNavigation.NextSection;
            KeyPress += customUltraDateEditor_KeyPress;
            MaximumSize = new Size(2500, 50);
            GotFocus += BFCustomDatePicker_GotFocus;
            Nullable = true;
            PromptChar = '_';

            // The session event captures only a weak reference, so that subscription alone does
            // not keep the picker alive; the handler returns once the picker is collected or
            // disposed.
            var self = new WeakReference(this);
            Session.Translate.OnLanguageChangedByThread += delegate
            {
                var picker = self.Target as BFCustomDatePicker;
                if (picker == null || picker.IsDisposed) return;
                // Clearing cached data makes CurrentCulture reread the user's regional settings
                // before the mask is rebuilt.
                System.Globalization.CultureInfo.CurrentCulture.ClearCachedData();
                picker.InitCultureSettings();
            };

            _userPreferenceChangedHandler = delegate (object sender,
                Microsoft.Win32.UserPreferenceChangedEventArgs e)
            {
                if (e.Category == Microsoft.Win32.UserPreferenceCategory.Locale)
                {
                    System.Globalization.CultureInfo.CurrentCulture.ClearCachedData();
                    InitCultureSettings();
                }
            };
            Microsoft.Win32.SystemEvents.UserPreferenceChanged += _userPreferenceChangedHandler;

            InitCultureSettings();
        }

        private void BFCustomDatePicker_GotFocus(object sender, EventArgs e)
        {
            // Selecting all on focus lets typed input replace the whole date.
            Editor.SelectAll();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && _userPreferenceChangedHandler != null)
            {
                Microsoft.Win32.SystemEvents.UserPreferenceChanged -= _userPreferenceChangedHandler;
                _userPreferenceChangedHandler = null;
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Methods

        private void InitCultureSettings()
        {
            string dateFormat = string.Empty;
            string sdp = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
            dateSeparator = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator;

            // Splits on the first separator character. For "dd.MM.yyyy" the parts are dd, MM,
            // yyyy; the middle part holds m, so the date counts as day-first. For "M/d/yyyy" the
            // middle part is d, so it does not. "yyyy-MM-dd" also counts as day-first. The pattern
            // must yield at least two parts, or spl[1] throws.
            string[] spl = sdp.Split(new char[] { dateSeparator[0] });

            dateIsDMY = spl[1].ToLower().Contains("m");
            dateIsYearFirst = spl[0].ToLower().Contains("y");

            if (dateIsDMY)
            {
                dateFormat = "dd" + dateSeparator + "mm" + dateSeparator + "yyyy";
                // After {LOC} the masks always use / between parts; the tooltip below uses the
                // culture's own separator.
                if (ShowTime)
                    MaskInput = "{LOC}dd/mm/yyyy hh:mm:ss tt";
                else
                    MaskInput = "{LOC}dd/mm/yyyy";
            }
            else
            {
                dateFormat = "mm" + dateSeparator + "dd" + dateSeparator + "yyyy";
                if (ShowTime)
                    MaskInput = "{LOC}mm/dd/yyyy hh:mm:ss tt";
                else
                    MaskInput = "{LOC}mm/dd/yyyy";
            }

            var tip = new UltraToolTipInfo();
            tip.ToolTipTextStyle = ToolTipTextStyle.Formatted;
            // Inserts the lower-cased field order, for example dd.mm.yyyy, into the translated
            // template.
            tip.ToolTipTextFormatted = string.Format(Session.Translate.GetText("CUSTOM_DATE_TOOLTIP"),
                dateFormat.ToLower());

            if (dateIsDMY) tip.ToolTipTextFormatted += Session.Translate.GetText("CUSTOM_DATE_TOOLTIP_EXT");

            // Removes the old tooltip first so the new text replaces it; an AutoPopDelay of 20000
            // ms keeps it up for 20 seconds.
            _tooltipManager.SetUltraToolTip(this, null);
            _tooltipManager.AutoPopDelay = 20000;
            _tooltipManager.SetUltraToolTip(this, tip);
        }

        private void customUltraDateEditor_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Digits typed so far, with separators and prompt characters removed; for example
            // "15/0_/____" gives "150".
            string inputText = Text.Replace(dateSeparator, string.Empty).Replace(PromptChar.ToString(), string.Empty);
            string fullText = Text;

            // Digits 1–4 are hotkey characters too, so typing a date also fills the buffer; the
            // length check below empties it once it passes three characters.
            if (_allowedHotkeyChars.Contains(e.KeyChar))
                HotkeyBuffer = HotkeyBuffer + e.KeyChar.ToString();
            else
                HotkeyBuffer = string.Empty;
            if (HotkeyBuffer?.Length > 3) HotkeyBuffer = string.Empty;

            bool hotkeyMotion = false;
            var selDate = DateTime.MinValue;
            DateTime now = DateTime.Now;
            // Checked after every key. Typing q then 2 gives "q2", April 1 of the current year; u,
            // q, 2 gives "uq2", June 30. h1 and q1 share January 1, uh1 and uq2 share June 30, uh2
            // and uq4 share December 31, and h2 and q3 both give July 1.
            switch (HotkeyBuffer?.ToLower())
            {
                case "h2"://Second half of year
                    selDate = new DateTime(now.Year, 7, 1);
                    hotkeyMotion = true;
                    break;
                case "h1":
                case "q1":
                    selDate = new DateTime(now.Year, 1, 1);
                    hotkeyMotion = true;
                    break;
                case "q2":
                    selDate = new DateTime(now.Year, 4, 1);
                    hotkeyMotion = true;
                    break;
                case "q3":
                    selDate = new DateTime(now.Year, 7, 1);
                    hotkeyMotion = true;
                    break;
                case "q4":
                    selDate = new DateTime(now.Year, 10, 1);
                    hotkeyMotion = true;
                    break;
                case "uq1":
                    selDate = new DateTime(now.Year, 3, DateTime.DaysInMonth(now.Year, 3));
                    hotkeyMotion = true;
                    break;
                case "uh1":
                case "uq2":
                    selDate = new DateTime(now.Year, 6, DateTime.DaysInMonth(now.Year, 6));
                    hotkeyMotion = true;
                    break;
                case "uq3":
                    selDate = new DateTime(now.Year, 9, DateTime.DaysInMonth(now.Year, 9));
                    hotkeyMotion = true;
                    break;
                case "uh2":
                case "uq4":
                    selDate = new DateTime(now.Year, 12, DateTime.DaysInMonth(now.Year, 12));
                    hotkeyMotion = true;
                    break;
            }

            if (hotkeyMotion)
            {
                // A matched code sets the date, moves focus on and swallows the final key, so that
                // digit never reaches the text.
                SetControlValue(selDate);

                customUltraDateEditorMoveToEnd();
                e.Handled = true;
                HotkeyBuffer = String.Empty;
                hotkeyMotion = false;
            }
            else
            {
                switch (e.KeyChar)
                {
                    //backspace
                    case (char)8: break;
                    //ВВОД
                    case (char)13:
                        {
                            int enterDay = 0;
                            // Only in day-first cultures, and only with exactly two digits typed:
                            // "15" becomes the 15th of the current month and year. "31" in a
                            // 30-day month becomes the 30th through Math.Min. Day 0 and values
                            // above 31 leave Enter to the base editor.
                            if (dateIsDMY && inputText.Length == 2 && int.TryParse(inputText, out enterDay))
                            {
                                if (enterDay >= 1 && enterDay <= 31)
                                {
                                    DateTime nowEnter = DateTime.Now;
                                    SetControlValue(new DateTime(nowEnter.Year, nowEnter.Month,
                                        Math.Min(enterDay, DateTime.DaysInMonth(nowEnter.Year, nowEnter.Month))));
                                    customUltraDateEditorMoveToEnd();
                                }
                            }
                            break;
                        }
                    //Сегодня
                    case 'd':
                    case 'D':
                        // d, l and f are not hotkey characters, so they have already emptied the
                        // buffer. The key is swallowed and replaced by the date; DateTime.Now
                        // keeps the time of day.
                        e.Handled = true;
                        DateTime today = DateTime.Now;
                        SetControlValue(today);
                        customUltraDateEditorMoveToEnd();
                        break;
                    //Последний день месяца
                    case 'L':
                    case 'l':
                        e.Handled = true;
                        DateTime nowEom = DateTime.Now;
                        DateTime nowLastDayOfMonth = new DateTime(nowEom.Year, nowEom.Month, DateTime.DaysInMonth(nowEom.Year, nowEom.Month));
                        SetControlValue(nowLastDayOfMonth);
                        customUltraDateEditorMoveToEnd();
                        break;
                    //Первый день месяца
                    case 'F':
                    case 'f':
                        e.Handled = true;
                        DateTime nowEb = DateTime.Now;
                        DateTime nowBom = new DateTime(nowEb.Year, nowEb.Month, 1);
                        SetControlValue(nowBom);
                        customUltraDateEditorMoveToEnd();
                        break;
                    //prepare dates for input
                    case '0':
                    case '1':

                    case '2':

                    case '3':

                    case '4':

                    case '5':

                    case '6':

                    case '7':

                    case '8':

                    case '9':
                        // With one digit typed, the key completes the first field: day-first 4
                        // then 5 (45) is replaced by 31 and the key swallowed. With three digits
                        // the key completes the second field: 1, 5, 1 then 5 gives 15, over 12, so
                        // the text becomes 1512.
                        if (dateIsDMY)
                        {
                            if (inputText.Length == 1)
                            {
                                int inputDay = int.Parse(inputText[0].ToString() + e.KeyChar.ToString());
                                if (inputDay > 31)
                                {
                                    base.Text = string.Format("{0}", 31);
                                    e.Handled = true;
                                }
                            }

                            if (inputText.Length == 3)
                            {
                                int inputDay = int.Parse(inputText[2].ToString() + e.KeyChar.ToString());
                                if (inputDay > 12)
                                {
                                    base.Text = string.Format("{0}{1}{2}", inputText[0], inputText[1], 12);
                                    e.Handled = true;
                                }
                            }
                        }
                        else
                        {
                            // Month-first input mirrors this, capping the first field at 12 and
                            // the second at 31.
                            if (inputText.Length == 1)
                            {
                                int inputDay = int.Parse(inputText[0].ToString() + e.KeyChar.ToString());
                                if (inputDay > 12)
                                {
                                    base.Text = string.Format("{0}", 12);
                                    e.Handled = true;
                                }
                            }

                            if (inputText.Length == 3)
                            {
                                int inputDay = int.Parse(inputText[2].ToString() + e.KeyChar.ToString());
                                if (inputDay > 31)
                                {
                                    base.Text = string.Format("{0}{1}{2}", inputText[0], inputText[1], 31);
                                    e.Handled = true;
                                }
                            }
                        }
                        break;
                    case 'h':
                    case 'q':
                    case 'u':
                        //Подготовка к быстрому набору первой половины года и квартала
                        e.Handled = true;

                        break;
                    //Выделить весь контент
                    case (char)1:
                        // Ctrl+A arrives as character 1.
                        Editor.SelectAll();
                        break;
                    //Разрешаем табуляцию
                    case (char)9:
                        break;
                }
            }
        }

        private void customUltraDateEditorMoveToEnd()
        {
            // Collapses the selection to the end and clears any partial hotkey sequence. It then
            // sends a Tab keystroke, so focus moves on as if the user pressed Tab.
            Editor.SelectionLength = 0;
            Editor.SelectionStart = Text.Length;
            HotkeyBuffer = string.Empty;
            SendKeys.Send("\t");
        }

        private void SetControlValue(DateTime newValue)
        {
            // Clamps instead of rejecting: a date earlier than MinDate becomes MinDate, and one
            // later than MaxDate becomes MaxDate.
            if (newValue < MinDate)
                Value = MinDate;
            else if (newValue > MaxDate)
                Value = MaxDate;
            else
                Value = newValue;
        }

        #endregion
    }
}
