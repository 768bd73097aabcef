using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO.Message;
using Syveza.BFOnline.Library.Requests;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// A message of type POPUP shown in the middle of the window until the user closes it. Like the
    /// banner (Messages.MessageBox) it reports to the server that it was shown, that its link was
    /// followed and that it was closed.
    /// </summary>
    public class PopupMessageControl : XtraUserControl
    {
        public event EventHandler PopupClosed;

        private readonly MessageDTO _message;

        public PopupMessageControl(MessageDTO message)
        {
            _message = message;
            Size = new Size(600, 500);
            BackColor = Color.White;
            Padding = new Padding(15);

            var body = new Label() { Dock = DockStyle.Fill, Font = new Font("Segoe UI", 10F), Text = message.Body };
            var header = new Label() { Dock = DockStyle.Top, Height = 40, Font = new Font("Segoe UI", 14F), Text = message.Header };
            var buttons = new FlowLayoutPanel() { Dock = DockStyle.Bottom, Height = 46, FlowDirection = FlowDirection.RightToLeft };
            var btnClose = new SimpleButton() { Text = Session.Translate.GetText("CLOSE"), Size = new Size(130, 36) };
            btnClose.Click += (s, e) => close();
            buttons.Controls.Add(btnClose);
            if (!string.IsNullOrEmpty(message.ReadMoreUrl))
            {
                var link = new LinkLabel() { AutoSize = true, Margin = new Padding(3, 12, 20, 0), Text = string.IsNullOrEmpty(message.ReadMoreLabel) ? Session.Translate.GetText("BATCHWEB_READ_MORE") : message.ReadMoreLabel };
                link.LinkClicked += (s, e) => readMore();
                buttons.Controls.Add(link);
            }
            Controls.Add(body);
            Controls.Add(header);
            Controls.Add(buttons);

            Image image = getImage(message.IconData);
            if (image != null)
                Controls.Add(new PictureBox() { Dock = DockStyle.Left, Width = 80, Image = image, SizeMode = PictureBoxSizeMode.Zoom });

            Session.ApiClient.message_UserStatus_Update(message.Id, (int)Batchflow4MessageStatus.Shown);
        }

        private static Image getImage(byte[] data)
        {
            // Missing or undecodable icon data shows no image, as on the banner.
            try
            {
                return data != null && data.Length > 0 ? Image.FromStream(new MemoryStream(data)) : null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        private void readMore()
        {
            Session.ApiClient.message_UserStatus_Update(_message.Id, (int)Batchflow4MessageStatus.ClickedReadMore);
            // Only absolute http or https addresses are handed to the shell, as on the banner.
            if (Uri.TryCreate(_message.ReadMoreUrl, UriKind.Absolute, out Uri uri) && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps))
                System.Diagnostics.Process.Start(uri.AbsoluteUri);
        }

        private void close()
        {
            Parent?.Controls.Remove(this);
            Session.ApiClient.message_UserStatus_Update(_message.Id, (int)Batchflow4MessageStatus.Closed);
            PopupClosed?.Invoke(this, EventArgs.Empty);
        }
    }
}
