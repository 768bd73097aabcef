using DevExpress.XtraEditors;
using Microsoft.AspNet.SignalR.Client;
using SyveZa.BatchFlow4.Interface.Controls;
using System;
using System.Linq;
using System.Net;
using System.Windows.Forms;
using Xunit;
using MessageBox = SyveZa.BatchFlow4.Interface.Controls.Messages.MessageBox;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    /// <summary>
    /// Messages on the company page and the hub's live push, against the server stand-in's seeded
    /// banner and popup.
    /// </summary>
    public partial class StartJobTests
    {
        static MessageBox[] Banners(CompanySelectionForm page) => page.Controls.OfType<MessageBox>().ToArray();

        [Fact]
        public void BannerAndPopupShowAClosedPopupStaysClosedAndTheHistoryListsAllNewestFirst()
        {
            var page = LogIn();
            PumpUntil(() => page.Controls.OfType<PopupMessageControl>().Any() && Banners(page).Any(b => b.Visible));
            var banner = Banners(page).Single();
            Assert.Equal("New approval rules", banner.Message.Header);
            // The banner sizes itself around its layout: it keeps its designed height, it does not collapse.
            Assert.True(banner.Height >= 121, "banner height " + banner.Height);

            var popup = page.Controls.OfType<PopupMessageControl>().Single();
            popup.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<SimpleButton>().Single().PerformClick();
            Assert.Empty(page.Controls.OfType<PopupMessageControl>());

            Call(page, "TopBarControl1_LogoutButtonClicked", page, EventArgs.Empty);
            Get<SimpleButton>(page.Controls.OfType<LogoutControl>().Single(), "btnOkModal").PerformClick();
            page = LogIn();
            PumpUntil(() => Banners(page).Any(b => b.Visible));
            Assert.Empty(page.Controls.OfType<PopupMessageControl>());

            Call(page, "TopBarControl1_MessageHistoryButtonClicked", page, EventArgs.Empty);
            var history = page.Controls.OfType<MessageHistoryControl>().Single();
            var headers = history.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<Label>().Where(l => l.Font.Bold).Select(l => l.Text);
            Assert.Equal(new[] { "Year-end closing", "New approval rules" }, headers);
        }

        [Fact]
        public void PublishedMessageIsPushedThroughTheHubAndShowsAsANewBanner()
        {
            var page = LogIn();
            PumpUntil(() => Get<HubConnection>(page, "hubConnection").State == ConnectionState.Connected && Banners(page).Any(b => b.Visible));
            Assert.Equal("serverSentEvents", Get<HubConnection>(page, "hubConnection").Transport.Name);

            using (var client = new WebClient())
            {
                client.Headers[HttpRequestHeader.ContentType] = "application/json";
                client.UploadString(_server.Url + "/api/Message/Publish", "{\"MessageType\":0,\"Header\":\"Server maintenance tonight\",\"Body\":\"Closed from 22:00.\"}");
            }
            PumpUntil(() => Banners(page).Length == 2);
            // The banner already open is not shown a second time.
            Assert.Equal(new[] { "New approval rules", "Server maintenance tonight" }, Banners(page).Select(b => b.Message.Header).OrderBy(h => h));
        }
    }
}
