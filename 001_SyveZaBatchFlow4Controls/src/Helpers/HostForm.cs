using System;
using System.Drawing;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.Helpers
{
    /// <summary>
    /// A dialog that shows one of the library's controls above a row of buttons. The host forms
    /// of the controls derive from it.
    /// </summary>
    public class HostForm : Form
    {
        protected readonly FlowLayoutPanel Buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true, Padding = new Padding(6) };

        /// <summary>
        /// Fills the form with the control, at the control's designed size, under a translated caption.
        /// </summary>
        protected void Host(Control control, string captionKey)
        {
            Text = Syveza.SharedSession.Session.Translate.GetText(captionKey);
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = false;
            ShowIcon = false;
            ClientSize = new Size(control.Width, control.Height + 40);
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            Controls.Add(Buttons);
            control.BringToFront();
            FormHelper.SizeToScale(this);
        }

        /// <summary>
        /// Adds a button with a translated text. A button with a result closes the form with it,
        /// unless its handler sets DialogResult back to None.
        /// </summary>
        protected Button AddButton(string textKey, DialogResult result, EventHandler click = null)
        {
            var button = new Button { Text = Syveza.SharedSession.Session.Translate.GetText(textKey), DialogResult = result, AutoSize = true };
            if (click != null)
                button.Click += click;
            Buttons.Controls.Add(button);
            if (result == DialogResult.OK)
                AcceptButton = button;
            if (result == DialogResult.Cancel)
                CancelButton = button;
            return button;
        }
    }
}
