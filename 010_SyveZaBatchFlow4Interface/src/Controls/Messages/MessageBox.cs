/*
 * Shows a dismissible message banner with a header, body text, optional image and optional
 * read-more link, and reports each user action on the assigned Message to the API client. Callers
 * assign Message, then call a Show overload; every overload funnels into ShowBase, which fills the
 * labels, toggles the image and link rows, makes the control visible and records the Shown status.
 * The close button detaches the control, raises ClosedMessageEvent and records Closed, while the
 * link records ClickedReadMore before opening its URL.
 */
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO.Message;
using Syveza.BFOnline.Library.Requests;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls.Messages
{
    public partial class MessageBox : XtraUserControl
    {
        public EventHandler<MessageBoxClosedEventArgs> ClosedMessageEvent;
        public EventHandler MessageBoxResized;
        /// <summary>
        /// Must be assigned before any Show call, because ShowBase reads its Id and ReadMoreLabel.
        /// </summary>
        public MessageDTO Message;

        public MessageBox()
        {
            InitializeComponent();
            // Stays hidden until ShowBase has filled in the content.
            Visible = false;
        }

        public void Show(string header, string body, Image image, string link)
        {
            ShowBase(header, body, image, link);
        }

        public void Show(string header, string body)
        {
            ShowBase(header, body, null, null);
        }

        public void Show(string header, string body, string link)
        {
            ShowBase(header, body, null, link);
        }

        public void Show(string header, string body, Image image)
        {
            ShowBase(header, body, image, null);
        }

        public void ShowBase(string header = null, string body = null, Image image = null, string link = null)
        {
            // A null or empty header or body leaves the current label text in place instead of
            // clearing it.
            if (!string.IsNullOrEmpty(header)) headerLabel.Text = header;
            if (!string.IsNullOrEmpty(body)) messageBodyLabel.Text = body;
            if (image != null)
            {
                imageControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                svgImageBox1.BackgroundImage = image;
            } else imageControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

            if (!string.IsNullOrEmpty(link))
            {
                // The link argument only decides whether the row appears; the caption comes from
                // Message.ReadMoreLabel or the translated fallback, and the target is read from
                // Message.ReadMoreUrl on click.
                linkLabelControl.Text = string.IsNullOrEmpty(Message.ReadMoreLabel) ? Session.Translate.GetText("BATCHWEB_READ_MORE") : Message.ReadMoreLabel;
                linkLabelControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            } else
            {
                linkLabelControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }

            Visible = true;
            Session.ApiClient.message_UserStatus_Update(Message.Id, (int)Batchflow4MessageStatus.Shown);
        }

        /// <summary>
        /// Reacts on CLOSE button click
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void simpleButton1_Click(object sender, EventArgs e)
        {
            Parent.Controls.Remove(this);
            ClosedMessageEvent.Invoke(this, new MessageBoxClosedEventArgs() { message = Message });
            Session.ApiClient.message_UserStatus_Update(Message.Id, (int)Batchflow4MessageStatus.Closed);
        }

        /// <summary>
        /// Это событие корректирует высоту
        /// сообщения на основании длинны текста.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void messageBodyLabel_Shown(object sender, EventArgs e)
        {
            var messageBodyLabel = sender as DevExpress.XtraLayout.SimpleLabelItem;
            var strSize = new SizeF();

            using (var g = CreateGraphics())
            {
                strSize = g.MeasureString(messageBodyLabel.Text,
                    messageBodyLabel.AppearanceItemCaption.Font, 
                    495);
            }

            var bodyLines = messageBodyLabel.Text.Split(new string[] { "\n" }, StringSplitOptions.None);
            // Adds 8 pixels per newline-separated line to the measured height, e.g. three lines
            // measuring 51.2 px give 52 + 24 = 76, which exceeds the 60 px minimum and becomes the
            // new MinSize height.
            var lineHeights = bodyLines.Length * 8;        
            var height = (int)Math.Ceiling(strSize.Height) + lineHeights;

            // Only ever raises the minimum height, so short text keeps the designed 60 px.
            if (height > messageBodyLabel.MinSize.Height) {
                messageBodyLabel.MinSize = new Size(messageBodyLabel.MinSize.Width, height);
            }
        }

        private void linkLabelControl_Click(object sender, EventArgs e)
        {
            Session.ApiClient.message_UserStatus_Update(Message.Id, (int)Batchflow4MessageStatus.ClickedReadMore);
            Uri readMoreUri;
            // Only absolute http or https addresses are opened; anything else is ignored after the
            // click has already been reported.
            if (Uri.TryCreate(Message.ReadMoreUrl, UriKind.Absolute, out readMoreUri)
                && (readMoreUri.Scheme == Uri.UriSchemeHttp || readMoreUri.Scheme == Uri.UriSchemeHttps))
            {
                System.Diagnostics.Process.Start(readMoreUri.AbsoluteUri);
            }
        }
    }
}
