using DevExpress.Utils.Layout;
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Interface.Controls;
using SyveZa.BatchFlow4.Interface.Controls.Dashboard;
using SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;
using Syveza.Tests.Shared;
using static Syveza.SharedSession;
using MessageBox = SyveZa.BatchFlow4.Interface.Controls.Messages.MessageBox;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    public class InterfaceTests : IDisposable
    {
        private readonly FakeApi api = FakeApi.Instance;

        /// <summary>
        /// The forms show the entry assembly's version, and the runner's test AppDomain has no
        /// entry assembly: running this assembly's empty Main makes it the entry assembly.
        /// </summary>
        static InterfaceTests()
        {
            if (Assembly.GetEntryAssembly() == null)
                AppDomain.CurrentDomain.ExecuteAssembly(typeof(InterfaceTests).Assembly.Location);
        }

        private static void Main()
        {
        }

        public InterfaceTests()
        {
            Session.Documents.LocalUserAppDataPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bf010-" + Guid.NewGuid())).FullName;
            Session.ApiClient.ApiUrl = api.Url;
        }

        public void Dispose()
        {
            // A company page registers an error dialog on the shared session; later tests must not
            // open it.
            typeof(Syveza.Exceptions).GetField("onErrorEvent", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(Session.Exceptions, null);
            api.Json.Clear();
            lock (api.Bodies) api.Bodies.Clear();
        }

        private static T Get<T>(object owner, string field)
        {
            return (T)owner.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        private static void Call(object owner, string method, params object[] args)
        {
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
        }

        private static void PumpUntil(Func<bool> done, int milliseconds = 3000)
        {
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            while (!done() && DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        /// <summary>
        /// Logs the session in at the fake API as user Anna.
        /// </summary>
        private void LogIn()
        {
            Assert.True(Session.ApiClient.ValidateUserLogin("c", "s", "anna@example.com", "pw", "BatchFlow", true));
            Session.Users.CurrentUser = new CompanyUser() { UserInfo = new User() { Id = Guid.NewGuid(), Name = "Anna", Login = "anna@example.com", LanguageKey = "" } };
        }

        private static string Json(object value)
        {
            return Newtonsoft.Json.JsonConvert.SerializeObject(value);
        }

        [Fact]
        public void ChangingTheServerAddressOnTheLoginWindowPointsTheSessionAtIt()
        {
            using (var form = new LoginForm())
            {
                form.Show();
                Call(form, "ShowChangeApiUrl");
                var blur = form.Controls.OfType<PictureBox>().Single();
                var dialog = form.Controls.OfType<ChangeApiUrlControl>().Single();
                Get<TextEdit>(dialog, "txtApiUrl").Text = "http://127.0.0.1:5999/";
                dialog.Controls.OfType<SimpleButton>().Single(b => b.Text == "OK").PerformClick();
                Application.DoEvents();

                Assert.Equal("http://127.0.0.1:5999/api", Session.ApiClient.ApiUrl);
                Assert.Equal("http://127.0.0.1:5999/", Session.Databases.ApiUrl);
                Assert.Empty(form.Controls.OfType<ChangeApiUrlControl>());
                // The blur layer is gone for good: under Mono a removed picture box still paints.
                Assert.True(blur.IsDisposed);
                Assert.True(Get<Control>(form, "layoutControl1").Enabled);
            }
        }

        [Fact]
        public void LoginWithoutAServerShowsTheInvalidLoginText()
        {
            var closed = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            closed.Start();
            Session.ApiClient.ApiUrl = "http://127.0.0.1:" + ((System.Net.IPEndPoint)closed.LocalEndpoint).Port + "/";
            closed.Stop();
            using (var form = new LoginForm())
            {
                form.Show();
                Get<TextEdit>(form, "txtEmail").Text = "anna@example.com";
                Get<TextEdit>(form, "txtPassword").Text = "secret";
                Call(form, "loginButton_Click", form, EventArgs.Empty);

                var lblErrorText = Get<LabelControl>(form, "lblErrorText");
                Assert.True(lblErrorText.Visible);
                Assert.Equal(Session.Translate.GetText("INVALID_LOGIN"), lblErrorText.Text);
            }
        }

        [Fact]
        public void BlurSoftensAnEdgeAndLeavesEvenAreas()
        {
            using (var bitmap = new Bitmap(20, 10))
            {
                using (var g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.White);
                    g.FillRectangle(Brushes.Black, 0, 0, 10, 10);
                }
                BitmapFilter.GaussianBlur(bitmap, 1);

                Assert.Equal(Color.Black.ToArgb(), bitmap.GetPixel(2, 5).ToArgb());
                Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(17, 5).ToArgb());
                Assert.InRange(bitmap.GetPixel(9, 5).R, 1, 254);
                Assert.InRange(bitmap.GetPixel(10, 5).R, 1, 254);
            }
        }

        private CompanySelectionForm OpenCompanyPage(List<CustomerInfo> companies)
        {
            LogIn();
            api.Json["User/GetFolderCountActions"] = "[]";
            api.Json["User/GetAdminCompanies"] = "[]";
            api.Json["User/GetCompanies"] = Json(companies);
            var form = new CompanySelectionForm();
            form.Show();
            return form;
        }

        private static List<string> ShownOrganisations(CompanySelectionForm form)
        {
            return Get<TablePanel>(form, "tablePanel1").Controls.OfType<CompaniesContainer>().Select(x => x.companyName).ToList();
        }

        [Fact]
        public void LoadMessagesShowsBannersAndOnlyOnRequestPopups()
        {
            var banner = new { Id = Guid.NewGuid(), MessageType = 0, Header = "Maintenance tonight", Body = "b" };
            var popup = new { Id = Guid.NewGuid(), MessageType = 1, Header = "New version", Body = "p" };
            api.Json["Message/0/GetAllPublished/0"] = Json(new[] { banner });
            api.Json["Message/1/GetAllPublished/0"] = Json(new[] { popup });
            using (var form = OpenCompanyPage(new List<CustomerInfo>()))
            {
                Call(form, "loadMessages", false);
                Assert.Equal("Maintenance tonight", Assert.Single(form.Controls.OfType<MessageBox>()).Message.Header);
                Assert.Empty(form.Controls.OfType<PopupMessageControl>());

                // The banner already open is not shown twice.
                Call(form, "loadMessages", true);
                Assert.Single(form.Controls.OfType<MessageBox>());
                Assert.Single(form.Controls.OfType<PopupMessageControl>());
            }
        }

        [Fact]
        public void CompanyListGroupsAndPagesOrganisations()
        {
            var companies = Enumerable.Range(1, 30).Select(i => new CustomerInfo() { Id = Guid.NewGuid(), Name = "Org " + i.ToString("00"), DisplayName = "Company " + i, Serial = "S" + i }).ToList();
            companies.Add(new CustomerInfo() { Id = Guid.NewGuid(), Name = "Org 01", DisplayName = "Second company of Org 01", Serial = "S31" });
            companies[29].isFavorite = true;
            using (var form = OpenCompanyPage(companies))
            {
                List<string> shown = ShownOrganisations(form);
                Assert.Equal(25, shown.Count);
                Assert.Equal("Org 30", shown[0]);
                Assert.Equal(2, Get<TablePanel>(form, "tablePanel1").Controls.OfType<CompaniesContainer>().Single(x => x.companyName == "Org 01").companyLists.Count);

                // Scrolling to the very bottom shows the next (here the last) 5 organisations.
                var tablePanel = Get<TablePanel>(form, "tablePanel1");
                var scroll = tablePanel.VerticalScroll;
                Call(form, "tablePanel1_Scroll", tablePanel, new XtraScrollEventArgs(ScrollEventType.EndScroll, scroll.Maximum - scroll.LargeChange + 1));
                Assert.Equal(30, ShownOrganisations(form).Count);
            }
        }

        [Fact]
        public void ClickOnACompanyOpensItAfterTheContextButtonDelay()
        {
            var company = new CustomerInfo() { Id = Guid.NewGuid(), Name = "Org", DisplayName = "First" };
            using (var host = new Form())
            {
                // Placed as the company page places it: one company gives a list one item high.
                var container = new CompaniesContainer() { companyName = "Org", companyLists = new List<CustomerInfo>() { company }, Dock = DockStyle.Top };
                container.initialize();
                container.Size = new Size(-1, container.imageListSize);
                host.Controls.Add(container);
                host.Show();
                CustomerInfo opened = null;
                container.handleCompanyClicked += (s, e) => opened = e.customerInfo;

                var list = Get<ImageListBoxControl>(container, "imageListBoxControl1");
                var click = new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0);
                Call(list, "OnMouseEnter", EventArgs.Empty);
                Call(list, "OnMouseDown", click);
                Call(list, "OnMouseClick", click);
                Assert.Null(opened);
                PumpUntil(() => opened != null);
                Assert.Same(company, opened);
            }
        }

        [Fact]
        public void UserSearchFiltersTheListOnceTypingPauses()
        {
            var users = new[] { "Anna Berg", "Bo Lund", "Hanne Dahl" }.Select(n => new User() { Id = Guid.NewGuid(), Name = n, Login = n, eMail = n.Replace(' ', '.') + "@example.com", OutOfOfficeInfo = new OutOfOfficeInfo() }).ToList();
            using (var host = new Form())
            {
                var settings = new UsersSettings() { users = users };
                settings.initialize(null);
                host.Controls.Add(settings);
                host.Show();
                var accordion = Get<DevExpress.XtraBars.Navigation.AccordionControl>(settings, "usersAccordion");
                var search = Get<TextEdit>(Get<UsersFilter>(settings, "usersFilter1"), "txtSearch");

                search.Text = "a";
                search.Text = "ann";
                Assert.Equal(3, accordion.Elements.Count);
                PumpUntil(() => accordion.Elements.Count != 3);
                Assert.Equal(new[] { "Anna Berg (Anna Berg)", "Hanne Dahl (Hanne Dahl)" }, accordion.Elements.Select(x => x.Text));
            }
        }

        [Fact]
        public void VerificationCodeExpiresAndAResendOpensItAgain()
        {
            using (var host = new Form())
            {
                var control = new TwoFactorInputControl(null, 1) { phoneNumber = "78" };
                host.Controls.Add(control);
                control.initialize();
                string code = null;
                control.VerificationAttempt += (s, e) => code = e.verificationCode;
                var txtCode = Get<TextEdit>(control, "txtCode");
                txtCode.Text = "123456";

                PumpUntil(() => control.verificationExpireTimer == 0);
                Call(control, "verify");
                Assert.Null(code);

                control.resetTimer(600);
                Call(control, "verify");
                Assert.Equal("123456", code);
                Assert.DoesNotContain(control, host.Controls.Cast<Control>());
            }
        }

        [Fact]
        public void DocumentCountsTakeAtMostFiveFoldersInListOrder()
        {
            LogIn();
            var customer = new CustomerInfo() { Id = Guid.NewGuid(), Serial = "S1", DisplayName = "Company", countActions = new List<UserFolderCountAction>() { new UserFolderCountAction() { Action = "view2", Color = "#A2195B" } } };
            api.Json["User/CreateFolderCountAction/S1"] = "true";
            var control = new SelectDocumentCountControl()
            {
                Customer = customer,
                AvailableFolders = Enumerable.Range(1, 7).Select(i => new TreeMenuItem() { Label = "Folder " + i, ViewName = "view" + i }).ToList()
            };
            control.Initialize();
            var list = Get<CheckedListBox>(control, "lstFolders");
            Assert.Equal(new[] { 1 }, list.CheckedIndices.Cast<int>());
            for (int i = 0; i < 7; i++) list.SetItemChecked(i, true);
            Assert.Equal(5, list.CheckedItems.Count);

            Call(control, "save");
            var sent = Newtonsoft.Json.JsonConvert.DeserializeObject<List<UserFolderCountAction>>(api.Bodies.Last());
            Assert.Equal(new[] { "view1", "view2", "view3", "view4", "view5" }, sent.Select(x => x.Action));
            Assert.Equal(new[] { 5, 4, 3, 2, 1 }, sent.Select(x => x.SortOrder));
            Assert.Equal("#A2195B", sent[1].Color);
        }

        [Fact]
        public void DashboardSumsDocumentsPerCreditorOverTheChosenCompanies()
        {
            LogIn();
            api.Json["Analytics/Report/GetCreditorAnalysis"] = Json(new[]
            {
                new { creditor_name = "Paper Ltd", oio_amount = 10, pdf_amount = 5 },
                new { creditor_name = "Ink A/S", oio_amount = 0, pdf_amount = 5 },
                new { creditor_name = "Paper Ltd", oio_amount = 15, pdf_amount = 5 }
            });
            var company = new CustomerInfo() { Id = Guid.NewGuid(), DisplayName = "Company" };
            using (var host = new Form())
            {
                var dashboard = new MainDashboardControl(new List<CustomerInfo>() { company }) { Dock = DockStyle.Fill };
                host.Controls.Add(dashboard);
                host.Show();
                var rows = (System.Collections.IList)Get<DataGridView>(dashboard, "gridCreditors").DataSource;
                Assert.Equal(2, rows.Count);
                Assert.Equal("Paper Ltd", Get<string>(rows[0], "<creditor_name>k__BackingField"));
                Assert.Equal(35, Get<int>(rows[0], "<amount>k__BackingField"));
                Assert.Contains(api.Bodies, b => b.Contains(company.Id.ToString()));
            }
        }
        [Fact]
        public void OutOfOfficeDeputiesKeepOneDeputyPerCompanyAndShowItsName()
        {
            LogIn();
            Guid companyA = Guid.NewGuid(), companyB = Guid.NewGuid(), flow = Guid.NewGuid();
            api.Json["User/GetCompanies"] = Json(new[] { new { Id = companyA, DisplayName = "A" }, new { Id = companyB, DisplayName = "B" } });
            api.Json["Flow/" + companyA + "/GetProfilesByCompanyId"] = Json(new[] { new { Id = flow, Name = "Approvers" } });
            using (var host = new Form())
            {
                var control = new OutOfOfficeControl() { DeputyList = new List<CompanyDeputyInfo>() { new CompanyDeputyInfo() { CompanyId = companyA, DeputyFlow = flow } } };
                host.Controls.Add(control);
                control.initialize();
                host.Show();

                var deputies = control.DeputyList;
                Assert.Equal(new[] { companyA, companyB }, deputies.Select(x => x.CompanyId));
                Assert.Equal(flow, deputies[0].DeputyFlow);
                Assert.Equal(Guid.Empty, deputies[0].DeputyUser);
                Assert.Equal(Guid.Empty, deputies[1].DeputyFlow);
                var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(control, "gridView1");
                Assert.Equal("Approvers", grid.GetRowCellDisplayText(0, "DeputyId"));
                // Company B has no users to offer; its deputy cell still shows.
                Assert.NotNull(grid.GetRowCellDisplayText(1, "DeputyId"));
            }
        }
    }
}
