using DevExpress.XtraEditors;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// The shape the program's small dialogs share with DialogControl: a white panel with a header,
    /// rows of content, an error line and buttons at the bottom right. Like DialogControl, a dialog
    /// removes itself from its parent before it reports how it was closed.
    /// </summary>
    public class PopupControl : XtraUserControl
    {
        protected readonly Label lblHeader = new Label();
        protected readonly Label lblError = new Label();
        private int _top = 50;
        private int _buttonsRight;

        public PopupControl(int width = 448)
        {
            BackColor = Color.White;
            Size = new Size(width, 200);
            _buttonsRight = width - 15;
            lblHeader.SetBounds(15, 12, width - 30, 28);
            lblHeader.Font = new Font("Segoe UI", 12F);
            lblError.ForeColor = Color.FromArgb(137, 27, 33);
            Controls.Add(lblHeader);
        }

        /// <summary>
        /// Places a control as the next full-width row.
        /// </summary>
        protected T AddRow<T>(T control, int height = 28) where T : Control
        {
            control.SetBounds(15, _top, Width - 30, height);
            Controls.Add(control);
            _top += height + 8;
            return control;
        }

        protected Label AddLabel(string text, int height = 20)
        {
            return AddRow(new Label() { Text = text }, height);
        }

        /// <summary>
        /// Adds a button to the bottom row, right to left, in the flat style of DialogControl.
        /// </summary>
        protected SimpleButton AddButton(string text, Color color, EventHandler click)
        {
            SimpleButton button = new SimpleButton() { Text = text, Size = new Size(130, 36) };
            button.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            button.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            button.Appearance.BackColor = color;
            button.Appearance.ForeColor = Color.White;
            button.Appearance.Font = new Font("Segoe UI Light", 12F);
            button.Appearance.Options.UseBackColor = true;
            button.Appearance.Options.UseForeColor = true;
            button.Appearance.Options.UseFont = true;
            button.Cursor = Cursors.Hand;
            button.Click += click;
            _buttonsRight -= button.Width;
            button.Location = new Point(_buttonsRight, _top + 28);
            _buttonsRight -= 10;
            Controls.Add(button);
            Height = _top + 80;
            return button;
        }

        protected SimpleButton AddOkButton(string text, EventHandler click)
        {
            return AddButton(text, Color.FromArgb(196, 213, 0), click);
        }

        protected SimpleButton AddCancelButton(string text, EventHandler click)
        {
            return AddButton(text, Color.FromArgb(168, 167, 168), click);
        }

        /// <summary>
        /// Adds the error line above the buttons; call it before the buttons.
        /// </summary>
        protected void AddErrorLine(int height = 20)
        {
            AddRow(lblError, height);
        }

        protected void ShowError(string text)
        {
            lblError.Text = text;
        }

        /// <summary>
        /// Removes the dialog from its parent; the caller then raises its closing event.
        /// </summary>
        protected void Detach()
        {
            Parent?.Controls.Remove(this);
        }
    }
}
