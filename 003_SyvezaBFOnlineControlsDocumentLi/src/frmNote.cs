using System;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Syveza.BFOnline.Controls.DocumentList
{
    /// <summary>
    /// Asks for a note of at least a given length before an action (for example a delete).
    /// </summary>
    public partial class frmNote : Form
    {
        /// <summary>Minimum trimmed note length; OK enables only at or above it.</summary>
        private int _MinLength;

        public frmNote()
        {
            InitializeComponent();
        }

        public void Initialize(string Caption, string Message, int MinLength)
        {
            Text = Caption;
            lblNote.Text = Message;
            btnOK.Text = SharedSession.Session.Translate.GetText("OK");
            btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL");
            _MinLength = MinLength;
            Recheck();
        }

        public string NoteText => txtNote.Text;

        private void Recheck()
        {
            int length = txtNote.Text.Trim().Length;
            btnOK.Enabled = length >= _MinLength;
            count.ForeColor = btnOK.Enabled ? Color.Green : Color.Red;
            count.Text = length.ToString(CultureInfo.InvariantCulture) + "/" + _MinLength.ToString(CultureInfo.InvariantCulture);
        }

        private void txtNote_TextChanged(object sender, EventArgs e)
        {
            Recheck();
        }
    }
}
