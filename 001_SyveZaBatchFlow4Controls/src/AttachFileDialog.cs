using System;
using System.IO;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls
{
    /// <summary>
    /// Attaches a file to one accounting line of a document. OK uploads the chosen file; the form
    /// stays open when the file is missing or the upload fails.
    /// </summary>
    public class AttachFileDialog : HostForm
    {
        private readonly TextBox _fileName = new TextBox { Dock = DockStyle.Fill };
        private Guid _itemId;
        private Guid _lineId;

        public AttachFileDialog()
        {
            var panel = new TableLayoutPanel { ColumnCount = 3, Width = 460, Height = 32 };
            panel.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            panel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            panel.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            panel.Controls.Add(new Label { Text = Syveza.SharedSession.Session.Translate.GetText("FILENAME"), AutoSize = true, Anchor = AnchorStyles.Left });
            panel.Controls.Add(_fileName);
            var browse = new Button { Text = "...", Width = 30 };
            browse.Click += (sender, e) => Browse();
            panel.Controls.Add(browse);
            Host(panel, "ADD_FILES");
            AddButton("CANCEL", DialogResult.Cancel);
            // The result is set only once the file is attached: Mono closes a dialog as soon as a button sets it.
            AcceptButton = AddButton("OK", DialogResult.None, (sender, e) =>
            {
                if (Attach())
                    DialogResult = DialogResult.OK;
            });
        }

        public void Init(Guid itemId, Guid lineId)
        {
            _itemId = itemId;
            _lineId = lineId;
        }

        private void Browse()
        {
            using (var dialog = new OpenFileDialog())
            {
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    _fileName.Text = dialog.FileName;
            }
        }

        private bool Attach()
        {
            var session = Syveza.SharedSession.Session;
            if (!File.Exists(_fileName.Text))
            {
                MessageBox.Show(session.Translate.GetText("FILE_NOT_FOUND"), Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            return session.ApiClient.AttachFileToLine(_itemId, File.ReadAllBytes(_fileName.Text), Path.GetFileName(_fileName.Text), _lineId);
        }
    }
}
