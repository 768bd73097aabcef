/*
 * Builds a fixed-size white panel that lists the given messages newest first, each as three
 * stacked labels (bold header, grey date, body), in a scrolling column under a translated title. A
 * null list shows only the title.
 */
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO.Message;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// The panel under the top bar's message button: earlier messages, newest first, each with
    /// its header, date and text.
    /// </summary>
    public class MessageHistoryControl : XtraUserControl
    {
        public MessageHistoryControl(List<MessageDTO> messages)
        {
            Size = new Size(420, 520);
            BackColor = Color.White;
            var list = new FlowLayoutPanel() { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoScroll = true, Padding = new Padding(10) };
            // The fill list is added before the top-docked title because docking lays out the
            // last-added control first, so the title takes its strip and the list fills the rest.
            Controls.Add(list);
            Controls.Add(new Label() { Dock = DockStyle.Top, Height = 36, Padding = new Padding(10, 8, 0, 0), Font = new Font("Segoe UI", 12F), Text = Session.Translate.GetText("HISTORY") });

            // Messages without a PublishedDate sort after all dated ones, since null counts as
            // lowest in the descending order.
            foreach (MessageDTO message in (messages ?? new List<MessageDTO>()).OrderByDescending(x => x.PublishedDate))
            {
                // A maximum width of 370 with height 0 lets each auto-sized label wrap at 370
                // pixels and grow downward as needed.
                list.Controls.Add(new Label() { AutoSize = true, MaximumSize = new Size(370, 0), Font = new Font("Segoe UI", 10F, FontStyle.Bold), Text = message.Header });
                list.Controls.Add(new Label() { AutoSize = true, MaximumSize = new Size(370, 0), ForeColor = Color.Gray, Text = message.PublishedDate?.ToString("g") ?? "" });
                list.Controls.Add(new Label() { AutoSize = true, MaximumSize = new Size(370, 0), Margin = new Padding(3, 0, 3, 15), Text = message.Body });
            }
        }
    }
}
