/*
 * Tests for the company page's messages, the hub's live push, the administrator's dashboard and
 * user administration. They use the class's LogIn, Call, Get, PumpUntil, EndHub and _server
 * members. Each test starts from the company page that LogIn returns; it either pumps the message
 * loop until asynchronous results show or calls non-public handlers by name. Some tests then call
 * the server over HTTP, or through a separate API client, to check what the UI stored.
 */
using DevExpress.XtraEditors;
using Microsoft.AspNet.SignalR.Client;
using SyveZa.BatchFlow4.Interface.Controls;
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Interface.Controls.Dashboard;
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Windows.Forms;
using Xunit;
using MessageBox = SyveZa.BatchFlow4.Interface.Controls.Messages.MessageBox;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    /// <summary>
    /// Messages on the company page and the hub's live push, the administrator's dashboard and user
    /// administration, against the server stand-in's seeded messages, invoices and role templates.
    /// </summary>
    public partial class StartJobTests
    {
        /// <summary>
        /// Returns every MessageBox placed directly on the page, visible or not, which is why
        /// callers filter on Visible where it matters.
        /// </summary>
        static MessageBox[] Banners(CompanySelectionForm page) => page.Controls.OfType<MessageBox>().ToArray();

        [Fact]
        public void BannerAndPopupShowAClosedPopupStaysClosedAndTheHistoryListsAllNewestFirst()
        {
            var page = LogIn();
            // The popup and the banner arrive asynchronously after login, so the wait needs both.
            PumpUntil(() => page.Controls.OfType<PopupMessageControl>().Any() && Banners(page).Any(b => b.Visible));
            var banner = Banners(page).Single();
            Assert.Equal("New approval rules", banner.Message.Header);
            // The banner sizes itself around its layout: it keeps its designed height, it does not collapse.
            Assert.True(banner.Height >= 121, "banner height " + banner.Height);

            var popup = page.Controls.OfType<PopupMessageControl>().Single();
            // The popup's only button closes it.
            popup.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<SimpleButton>().Single().PerformClick();
            Assert.Empty(page.Controls.OfType<PopupMessageControl>());

            // Logging out through the top bar, confirming and logging in again checks that the
            // closed popup is remembered for the next session while the banner still shows.
            Call(page, "TopBarControl1_LogoutButtonClicked", page, EventArgs.Empty);
            Get<SimpleButton>(page.Controls.OfType<LogoutControl>().Single(), "btnOkModal").PerformClick();
            page = LogIn();
            PumpUntil(() => Banners(page).Any(b => b.Visible));
            Assert.Empty(page.Controls.OfType<PopupMessageControl>());

            Call(page, "TopBarControl1_MessageHistoryButtonClicked", page, EventArgs.Empty);
            var history = page.Controls.OfType<MessageHistoryControl>().Single();
            // The bold labels in the history panel are the message headers.
            var headers = history.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<Label>().Where(l => l.Font.Bold).Select(l => l.Text);
            Assert.Equal(new[] { "Year-end closing", "New approval rules" }, headers);
        }

        [Fact]
        public void PublishedMessageIsPushedThroughTheHubAndShowsAsANewBanner()
        {
            var page = LogIn();
            // Waiting for the connection before publishing means the push cannot be missed.
            PumpUntil(() => Get<HubConnection>(page, "hubConnection").State == ConnectionState.Connected && Banners(page).Any(b => b.Visible));
            // The hub has to have negotiated server-sent events as its transport.
            Assert.Equal("serverSentEvents", Get<HubConnection>(page, "hubConnection").Transport.Name);

            using (var client = new WebClient())
            {
                client.Headers[HttpRequestHeader.ContentType] = "application/json";
                // Publishes through the server's HTTP endpoint, outside the UI, with the JSON body
                // as shown.
                client.UploadString(_server.Url + "/api/Message/Publish", "{\"MessageType\":0,\"Header\":\"Server maintenance tonight\",\"Body\":\"Closed from 22:00.\"}");
            }
            // Exactly two banners: the pushed one is added beside the one already open.
            PumpUntil(() => Banners(page).Length == 2);
            // The banner already open is not shown a second time.
            Assert.Equal(new[] { "New approval rules", "Server maintenance tonight" }, Banners(page).Select(b => b.Message.Header).OrderBy(h => h));
        }

        [Fact]
        public void DashboardCountsTheStoredInvoicesPerCreditorOfTheCheckedCompanies()
        {
            var page = LogIn();
            Call(page, "loadDashboardPage");
            var dashboard = Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<MainDashboardControl>().Single();
            var grid = Get<DataGridView>(dashboard, "gridCreditors");
            // Finds a creditor's row by name; Single fails if the name appears on none or on more
            // than one row.
            Func<string, object> amount = name => grid.Rows.Cast<DataGridViewRow>().Single(r => (string)r.Cells["creditor_name"].Value == name).Cells["amount"].Value;
            // Nordlys and the closed Gammel Handel: Kontorland 2 + 2 (Nordlys' deleted invoice left out), Elvaerket 1 + 1 (an e-invoice).
            Assert.Equal("Kontorland A/S", grid.Rows[0].Cells["creditor_name"].Value);
            // The cells are compared as boxed objects, so they must hold int values; a long or a
            // string with the same digits would not be equal.
            Assert.Equal(new object[] { 4, 2 }, new[] { amount("Kontorland A/S"), amount("Elvaerket ApS") });

            var companies = Get<CheckedListBox>(dashboard, "lstCompanies");
            // Unchecking the company with serial 30001 and refreshing halves both counts, 4 to 2
            // and 2 to 1, so only the companies still checked are counted.
            companies.SetItemChecked(companies.Items.Cast<CustomerInfo>().ToList().FindIndex(c => c.Serial == "30001"), false);
            dashboard.RefreshData();
            Assert.Equal(new object[] { 2, 1 }, new[] { amount("Kontorland A/S"), amount("Elvaerket ApS") });
        }

        [Fact]
        public void AdministratorCreatesAUserFromARoleTemplateWhoLogsInUntilTheCompanyIsRemoved()
        {
            var page = LogIn();
            Call(page, "loadUsersSettingsPage");
            page.OpenCreateUserPopup();
            var create = page.Controls.OfType<CreateUserControl>().Single();
            Get<TextEdit>(create, "txtFullName").Text = "Carl Dahl";
            Get<TextEdit>(create, "txtEmail").Text = "carl@nordlys.example";
            // The company is picked by its display text and given the role named Approver, stored
            // by id.
            var nordlys = Get<AttachCompaniesControl>(create, "attachCompaniesControl1").userAttachments.Single(a => a.companyName == "Nordlys A/S - Invoices");
            nordlys.isChecked = true;
            nordlys.selectedRole = nordlys.roles.Single(r => r.Name == "Approver").Id;
            Call(create, "btnCreateUser_Click", create, EventArgs.Empty);
            var settings = Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<UsersSettings>().Single();
            // The created user must already appear in the settings list without reloading the
            // page.
            var carl = settings.users.Single(u => u.Login == "carl@nordlys.example");

            // The new user's mail links to a password, with which they log in and find the company.
            var mail = File.ReadAllLines(System.IO.Directory.GetFiles(Path.Combine(_server.Data, "mail"), "*createuser.eml").Single());
            string password;
            // The reset link is fetched, and the password is the last space-separated word on the
            // first line of the answer.
            using (var client = new WebClient()) password = client.DownloadString(mail.Single(l => l.Contains("/resetpassword/"))).Split('\n')[0].Split(' ').Last();
            // A separate API client logs in as the new user, so the check does not depend on the
            // session's own login.
            var api = new WebApiClientClass() { ApiUrl = _server.Url };
            Assert.True(api.ValidateUserLogin("<CLIENT_ID>", "<CLIENT_SECRET>", "carl@nordlys.example", password, "BatchFlow", true));
            // The new user sees only the company with serial 10001.
            Assert.Equal(new[] { "10001" }, api.GetCompanies().Select(c => c.Serial));

            // Carl has no documents and no place in a flow: the administrator is asked, and the company goes.
            var company = settings.getCompanies(carl).Single(c => c.SerialNumber == "10001");
            // For a user with no documents and no place in a flow, removing the company asks for
            // plain confirmation. The dialog is found by its message text.
            Call(settings, "UserAccordionContent_HandleRemoveCompany", settings, new CompanyActionEventArgs() { CompanyUserSetting = company, SelectedUser = carl });
            var confirm = page.Controls.OfType<DialogControl>().Single(d => Get<DevExpress.XtraLayout.SimpleLabelItem>(d, "lblMessage").Text == "Remove user are you sure");
            Get<SimpleButton>(confirm, "btnOkModal").PerformClick();
            // After OK the separate client's user has no companies left.
            Assert.Empty(api.GetCompanies());
        }

        [Fact]
        public void RemovedUsersInvoicesGoToTheFlowsFirstUserOnceTheReplacementTookTheirPlace()
        {
            var page = LogIn();
            Call(page, "loadUsersSettingsPage");
            var settings = Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<UsersSettings>().Single();
            var bo = settings.users.Single(u => u.Login == "bo@nordlys.example");
            Call(settings, "UserAccordionContent_HandleRemoveCompany", settings, new CompanyActionEventArgs() { CompanyUserSetting = settings.getCompanies(bo).Single(c => c.SerialNumber == "10001"), SelectedUser = bo });
            // For this user, removal opens the removal control rather than a plain confirmation.
            var remove = page.Controls.OfType<RemoveUserFromCompanyControl>().Single();
            foreach (var (lookup, name) in new[] { ("lookupDocuments", "Payment Flow - November First"), ("lookupReplacement", "Anna Berg") })
                Get<LookUpEdit>(remove, lookup).EditValue = ((System.Collections.Generic.List<DTO.ListInfo>)Get<LookUpEdit>(remove, lookup).Properties.DataSource).Single(x => x.Name == name).Id;
            Call(remove, "remove");
            // Bo was the flow's first user; his invoices go to Anna, who took his place, not back to him.
            Assert.True(Syveza.SharedSession.Session.ApiClient.ValidateCompanyLogin("10001"));
            // Each number is appended to a fixed prefix to form a document's GUID. Both documents
            // must now list the same replacement login in the first row of their owners table.
            Assert.Equal(new[] { "anna@nordlys.example", "anna@nordlys.example" }, new[] { 1004, 1006 }.Select(d =>
                (string)Syveza.SharedSession.Session.Flow.GetItemOwners(new Guid("88888888-0000-0000-0000-00000000" + d)).Tables[0].Rows[0]["UserLogin"]));
        }
    }
}
