/*
 * Feeds key presses into BFCustomDatePicker through a subclass that calls the protected OnKeyPress
 * and appends any digit the picker leaves unhandled, the way a text box would. The tests check
 * Value for hotkey codes (quarter, half year, today, first and last day of the month) and Text for
 * digits that are capped by culture, as well as Enter completing a partly typed date.
 */
using System;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.FieldControls;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    public class DatePickerTests
    {
        /// <summary>Types keys the way the text box does: a digit the picker leaves alone lands in the text.</summary>
        class Picker : BFCustomDatePicker
        {
            /// <summary>
            /// Returns itself, so a test can create, type and read in a single expression.
            /// </summary>
            public Picker Type(string keys)
            {
                foreach (char key in keys)
                {
                    var e = new KeyPressEventArgs(key);
                    OnKeyPress(e);
                    // An unhandled non-digit is dropped, while a handled key never reaches the
                    // text.
                    if (!e.Handled && char.IsDigit(key))
                        Text += key;
                }
                return this;
            }
        }

        static Picker New(string culture)
        {
            // The culture is set before construction, and it decides whether the first typed part
            // is the day or the month, as the en-US case shows.
            Thread.CurrentThread.CurrentCulture = new CultureInfo(culture);
            return new Picker();
        }

        [Fact]
        public void HotkeysFillQuartersHalvesAndMonthDays()
        {
            DateTime today = DateTime.Today;
            // The codes run q2 → 1 April, uq4 → 31 December, h2 → 1 July, uh1 → 30 June, d →
            // today, f → first of the month and l → last of the month, all in the current year.
            Assert.Equal(new DateTime(today.Year, 4, 1), New("da-DK").Type("q2").Value);
            Assert.Equal(new DateTime(today.Year, 12, 31), New("da-DK").Type("uq4").Value);
            Assert.Equal(new DateTime(today.Year, 7, 1), New("da-DK").Type("h2").Value);
            Assert.Equal(new DateTime(today.Year, 6, 30), New("da-DK").Type("uh1").Value);
            Assert.Equal(today, New("da-DK").Type("d").Value);
            Assert.Equal(new DateTime(today.Year, today.Month, 1), New("da-DK").Type("f").Value);
            Assert.Equal(new DateTime(today.Year, today.Month, DateTime.DaysInMonth(today.Year, today.Month)), New("da-DK").Type("l").Value);
            // A fourth hotkey character starts the code over, so "qqq2" is not a quarter.
            Assert.Null(New("da-DK").Type("qqq2").Value);
        }

        [Fact]
        public void TypedDayAndMonthAreCappedAndEnterCompletesTheDay()
        {
            // A day typed as 35 is capped to 31, and month 19 to 12; in en-US the month comes
            // first, so "19" becomes "12".
            Assert.Equal("31", New("da-DK").Type("35").Text);
            Assert.Equal("3112", New("da-DK").Type("3119").Text);
            Assert.Equal("12", New("en-US").Type("19").Text);
            DateTime today = DateTime.Today;
            // Enter fills in the current month and year; in a month shorter than 31 days the
            // expected day is its last one, for example 30 in April.
            Assert.Equal(new DateTime(today.Year, today.Month, Math.Min(31, DateTime.DaysInMonth(today.Year, today.Month))), New("da-DK").Type("31\r").Value);
        }
    }
}
