/*
 * The caller sets Message, exception and Serial, then calls Initialize, which reads them once into
 * a single text block. That block holds the message, a "Serial:" line and the exception's full
 * ToString output, separated by blank lines. Close is also the form's CancelButton, so Esc closes
 * it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface
{
    /// <summary>
    /// Shows an error the session reported: the message, the company serial that was open and the
    /// exception's details, which can be copied for support.
    /// </summary>
    public class ShowErrorForm : Form
    {
        public string Message { get; set; }
        public Exception exception { get; set; }
        public string Serial { get; set; }

        /// <summary>
        /// Read-only, so the details can be selected and copied but not edited.
        /// </summary>
        private readonly TextBox txtDetails = new TextBox() { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill };
        private readonly Button btnClose = new Button() { Dock = DockStyle.Bottom, Height = 32 };

        public ShowErrorForm()
        {
            ClientSize = new Size(560, 360);
            StartPosition = FormStartPosition.CenterParent;
            Controls.Add(txtDetails);
            Controls.Add(btnClose);
            btnClose.Click += (s, e) => Close();
            CancelButton = btnClose;
        }

        /// <summary>
        /// Properties set after this call do not change the shown text unless Initialize runs
        /// again.
        /// </summary>
        public void Initialize()
        {
            Text = Session.Translate.GetText("ERROR");
            btnClose.Text = Session.Translate.GetText("CLOSE");
            // A null exception leaves the last part empty.
            txtDetails.Text = Message + Environment.NewLine + Environment.NewLine
                + "Serial: " + Serial + Environment.NewLine + Environment.NewLine
                + (exception != null ? exception.ToString() : "");
        }
    }
}
