/*
 * UI tests for the login window, the blur filter, the company page and several settings controls,
 * all run against the single FakeApi instance. That instance's canned JSON answers and recorded
 * request bodies are shared between tests. The constructor gives each test a fresh temporary data
 * folder and points the session's API client at the fake. Dispose clears the canned answers, the
 * recorded bodies and the session's error handler so that nothing carries over. Call invokes
 * non-public handlers by name, and PumpUntil runs the message loop until a condition holds or time
 * runs out; the tests rely on it for timer-driven and asynchronous behaviour.
 */
using DevExpress.Utils.Layout;
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Interface.Controls;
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

namespace SyveZa.BatchFlow4.Interface.Tests
{
    public class InterfaceTests : IDisposable
    {
        /// <summary>
        /// Json maps request paths such as "User/GetCompanies" to the JSON text the fake returns
        /// for them.
        /// </summary>
        private readonly FakeApi api = FakeApi.Instance;

        /// <summary>
        /// The forms show the entry assembly's version, and the runner's test AppDomain has no
        /// entry assembly: running this assembly's empty Main makes it the entry assembly.
        /// </summary>
        static InterfaceTests()
        {
            // A static constructor runs once per AppDomain, so the check keeps ExecuteAssembly
            // from running when an entry assembly already exists.
            if (Assembly.GetEntryAssembly() == null)
                AppDomain.CurrentDomain.ExecuteAssembly(typeof(InterfaceTests).Assembly.Location);
        }

        /// <summary>
        /// Has no body: ExecuteAssembly only needs an entry point to run.
        /// </summary>
        private static void Main()
        {
        }

        public InterfaceTests()
        {
            // xUnit creates a new instance for every test, so each test gets its own GUID-named
            // folder under the temp path and never reads files another test wrote.
            Session.Documents.LocalUserAppDataPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bf010-" + Guid.NewGuid())).FullName;
            Session.ApiClient.ApiUrl = api.Url;
        }

        public void Dispose()
        {
            // A company page registers an error dialog on the shared session; later tests must not
            // open it.
            typeof(Syveza.Exceptions).GetField("onErrorEvent", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(Session.Exceptions, null);
            // The canned answers are cleared so a later test sees only what it sets itself.
            api.Json.Clear();
            // Bodies is cleared under a lock on itself, so this clear cannot interleave with other
            // code that locks the same list.
            lock (api.Bodies) api.Bodies.Clear();
        }

        private static void Call(object owner, string method, params object[] args)
        {
            // Looks only among instance members, public or not. A missing name gives a null
            // MethodInfo, and the Invoke then throws NullReferenceException; an overloaded name
            // throws AmbiguousMatchException. Exceptions from the method itself arrive wrapped in
            // TargetInvocationException.
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
        }

        private static void PumpUntil(Func<bool> done, int milliseconds = 3000)
        {
            // Processes messages every 10 ms until done() is true or the deadline passes; the
            // default 3000 ms allows at most about 300 rounds. A timeout returns silently, so the
            // assertion after the call is what reports the failure.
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
            // The assertion fails the test at once if the fake does not accept the login.
            Assert.True(Session.ApiClient.ValidateUserLogin("c", "s", "anna@example.com", "pw", "BatchFlow", true));
            // The current user is set by hand, with an empty LanguageKey, rather than taken from
            // the login reply.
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
                // ShowChangeApiUrl is non-public. The Single calls below require it to have added
                // exactly one PictureBox and one address dialog to the form.
                Call(form, "ShowChangeApiUrl");
                var blur = form.Controls.OfType<PictureBox>().Single();
                var dialog = form.Controls.OfType<ChangeApiUrlControl>().Single();
                Ui.Get<TextEdit>(dialog, "txtApiUrl").Text = "http://127.0.0.1:5999/";
                dialog.Controls.OfType<SimpleButton>().Single(b => b.Text == "OK").PerformClick();
                Application.DoEvents();

                // The API client's address gets "api" appended after the typed trailing slash,
                // while the database address keeps the text exactly as typed.
                Assert.Equal("http://127.0.0.1:5999/api", Session.ApiClient.ApiUrl);
                Assert.Equal("http://127.0.0.1:5999/", Session.Databases.ApiUrl);
                Assert.Empty(form.Controls.OfType<ChangeApiUrlControl>());
                // The blur layer is gone for good: under Mono a removed picture box still paints.
                Assert.True(blur.IsDisposed);
                // The form's layout has to be usable again once the dialog is gone.
                Assert.True(Ui.Get<Control>(form, "layoutControl1").Enabled);
            }
        }

        [Fact]
        public void LoginWithoutAServerShowsTheInvalidLoginText()
        {
            var closed = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            closed.Start();
            // Binding to port 0 lets the system pick a free port, and stopping the listener at
            // once leaves that port refusing connections. The login request therefore fails fast
            // instead of reaching any server.
            Session.ApiClient.ApiUrl = "http://127.0.0.1:" + ((System.Net.IPEndPoint)closed.LocalEndpoint).Port + "/";
            closed.Stop();
            using (var form = new LoginForm())
            {
                form.Show();
                Ui.Get<TextEdit>(form, "txtEmail").Text = "anna@example.com";
                Ui.Get<TextEdit>(form, "txtPassword").Text = "secret";
                // The handler is invoked with the form as sender. A refused connection must end in
                // the same invalid-login text that wrong credentials give.
                Call(form, "loginButton_Click", form, EventArgs.Empty);

                var lblErrorText = Ui.Get<LabelControl>(form, "lblErrorText");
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
                    // The left half of the bitmap, columns 0 to 9, is black and columns 10 to 19
                    // stay white, so the only edge lies between columns 9 and 10.
                    g.FillRectangle(Brushes.Black, 0, 0, 10, 10);
                }
                BitmapFilter.GaussianBlur(bitmap, 1);

                // Columns 2 and 17 lie far enough from the edge to stay pure after a blur with
                // argument 1.
                Assert.Equal(Color.Black.ToArgb(), bitmap.GetPixel(2, 5).ToArgb());
                Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(17, 5).ToArgb());
                // The two columns touching the edge must both turn grey, so their red value lies
                // strictly between 0 and 255.
                Assert.InRange(bitmap.GetPixel(9, 5).R, 1, 254);
                Assert.InRange(bitmap.GetPixel(10, 5).R, 1, 254);
            }
        }

        private CompanySelectionForm OpenCompanyPage(List<CustomerInfo> companies)
        {
            LogIn();
            // Empty arrays for folder counts and admin companies leave the user's companies as the
            // only data the page shows.
            api.Json["User/GetFolderCountActions"] = "[]";
            api.Json["User/GetAdminCompanies"] = "[]";
            api.Json["User/GetCompanies"] = Json(companies);
            var form = new CompanySelectionForm();
            form.Show();
            return form;
        }

        private static List<string> ShownOrganisations(CompanySelectionForm form)
        {
            // Each CompaniesContainer on the panel stands for one organisation name, so this gives
            // the shown organisations in panel order.
            return Ui.Get<TablePanel>(form, "tablePanel1").Controls.OfType<CompaniesContainer>().Select(x => x.companyName).ToList();
        }

        [Fact]
        public void CompanyListGroupsAndPagesOrganisations()
        {
            // Builds 30 organisations, "Org 01" to "Org 30", each with one company.
            var companies = Enumerable.Range(1, 30).Select(i => new CustomerInfo() { Id = Guid.NewGuid(), Name = "Org " + i.ToString("00"), DisplayName = "Company " + i, Serial = "S" + i }).ToList();
            // A second company under "Org 01" makes 31 companies in 30 groups.
            companies.Add(new CustomerInfo() { Id = Guid.NewGuid(), Name = "Org 01", DisplayName = "Second company of Org 01", Serial = "S31" });
            // Index 29 is the company of "Org 30", which becomes the favourite.
            companies[29].isFavorite = true;
            using (var form = OpenCompanyPage(companies))
            {
                List<string> shown = ShownOrganisations(form);
                // Only 25 of the 30 groups show at first. The favourite's organisation leads the
                // list, and "Org 01" holds both of its companies in one container.
                Assert.Equal(25, shown.Count);
                Assert.Equal("Org 30", shown[0]);
                Assert.Equal(2, Ui.Get<TablePanel>(form, "tablePanel1").Controls.OfType<CompaniesContainer>().Single(x => x.companyName == "Org 01").companyLists.Count);

                // Scrolling to the very bottom shows the next (here the last) 5 organisations.
                var tablePanel = Ui.Get<TablePanel>(form, "tablePanel1");
                var scroll = tablePanel.VerticalScroll;
                // For a scroll bar, Maximum - LargeChange + 1 is the highest value it can reach.
                // The handler takes it as the bottom and adds the remaining 5 groups: 25 + 5 = 30.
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
                // initialize runs before sizing because the height comes from imageListSize. The
                // width of -1 does not matter, since the Top dock sets the width.
                container.initialize();
                container.Size = new Size(-1, container.imageListSize);
                host.Controls.Add(container);
                host.Show();
                CustomerInfo opened = null;
                container.handleCompanyClicked += (s, e) => opened = e.customerInfo;

                var list = Ui.Get<ImageListBoxControl>(container, "imageListBoxControl1");
                var click = new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0);
                // Enter, down and click are raised in the order a real click produces them.
                Call(list, "OnMouseEnter", EventArgs.Empty);
                Call(list, "OnMouseDown", click);
                Call(list, "OnMouseClick", click);
                // The open is delayed, so nothing has arrived right after the click.
                Assert.Null(opened);
                // Pumping lets the delayed open fire within PumpUntil's default 3 s.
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
                // The users are assigned before initialize, which is called with a null argument.
                settings.initialize(null);
                host.Controls.Add(settings);
                host.Show();
                var accordion = Ui.Get<DevExpress.XtraBars.Navigation.AccordionControl>(settings, "usersAccordion");
                var search = Ui.Get<TextEdit>(Ui.Get<UsersFilter>(settings, "usersFilter1"), "txtSearch");

                // Two edits in quick succession simulate typing.
                search.Text = "a";
                search.Text = "ann";
                // Right after typing, the list still holds all 3 users, so no filter has been
                // applied yet.
                Assert.Equal(3, accordion.Elements.Count);
                PumpUntil(() => accordion.Elements.Count != 3);
                // The filter applies once pumping lets the pause pass. "ann" matches two of the
                // three names whatever the case, and each entry shows as name followed by the
                // login in brackets.
                Assert.Equal(new[] { "Anna Berg (Anna Berg)", "Hanne Dahl (Hanne Dahl)" }, accordion.Elements.Select(x => x.Text));
            }
        }

        [Fact]
        public void VerificationCodeExpiresAndAResendOpensItAgain()
        {
            using (var host = new Form())
            {
                // The test relies on these constructor arguments letting verificationExpireTimer
                // reach 0 within PumpUntil's default 3 s.
                var control = new TwoFactorInputControl(null, 1) { phoneNumber = "78" };
                host.Controls.Add(control);
                control.initialize();
                string code = null;
                control.VerificationAttempt += (s, e) => code = e.verificationCode;
                var txtCode = Ui.Get<TextEdit>(control, "txtCode");
                txtCode.Text = "123456";

                PumpUntil(() => control.verificationExpireTimer == 0);
                // A verify after expiry raises no VerificationAttempt, so code stays null.
                Call(control, "verify");
                Assert.Null(code);

                // resetTimer(600) makes verification possible again. The next verify raises the
                // event with the typed code and takes the control off the host.
                control.resetTimer(600);
                Call(control, "verify");
                Assert.Equal("123456", code);
                Assert.DoesNotContain(control, host.Controls.Cast<Control>());
            }
        }

        [Fact]
        public void OutOfOfficeDeputiesKeepOneDeputyPerCompanyAndShowItsName()
        {
            LogIn();
            Guid companyA = Guid.NewGuid(), companyB = Guid.NewGuid(), flow = Guid.NewGuid();
            // The companies are anonymous objects serialized with only Id and DisplayName, and
            // only company A gets a profile list, under a path built from its id.
            api.Json["User/GetCompanies"] = Json(new[] { new { Id = companyA, DisplayName = "A" }, new { Id = companyB, DisplayName = "B" } });
            api.Json["Flow/" + companyA + "/GetProfilesByCompanyId"] = Json(new[] { new { Id = flow, Name = "Approvers" } });
            using (var host = new Form())
            {
                // The deputy list starts with an entry for company A only, pointing at the flow.
                var control = new OutOfOfficeControl() { DeputyList = new List<CompanyDeputyInfo>() { new CompanyDeputyInfo() { CompanyId = companyA, DeputyFlow = flow } } };
                host.Controls.Add(control);
                control.initialize();
                host.Show();

                var deputies = control.DeputyList;
                // initialize adds an entry for company B after A and keeps A's flow. Deputy fields
                // that were never set stay Guid.Empty.
                Assert.Equal(new[] { companyA, companyB }, deputies.Select(x => x.CompanyId));
                Assert.Equal(flow, deputies[0].DeputyFlow);
                Assert.Equal(Guid.Empty, deputies[0].DeputyUser);
                Assert.Equal(Guid.Empty, deputies[1].DeputyFlow);
                var grid = Ui.Get<DevExpress.XtraGrid.Views.Grid.GridView>(control, "gridView1");
                // The DeputyId cell turns the flow id into the profile's name.
                Assert.Equal("Approvers", grid.GetRowCellDisplayText(0, "DeputyId"));
                // Company B has no users to offer; its deputy cell still shows.
                Assert.NotNull(grid.GetRowCellDisplayText(1, "DeputyId"));
            }
        }
    }
}
