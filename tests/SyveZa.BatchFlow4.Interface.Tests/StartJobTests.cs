using Syveza.Tests.Shared;
using DevExpress.Utils;
using DevExpress.Utils.Layout;
using DevExpress.XtraEditors;
using SyveZa.BatchFlow4.Interface.Controls;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO;
using Xunit;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    /// <summary>
    /// From the start: the login window, the company page and the workspace it
    /// hosts, against the server stand-in with fresh seed data.
    /// </summary>
    public partial class StartJobTests : IDisposable
    {
        readonly ServerFixture _server = new ServerFixture();
        readonly string _app = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bf010-start-" + Guid.NewGuid().ToString("N"))).FullName;
        readonly LoginForm _login;
        readonly HashSet<CompanySelectionForm> _pages = new HashSet<CompanySelectionForm>();

        public StartJobTests()
        {
            // The forms show the entry assembly's version (see InterfaceTests).
            System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(InterfaceTests).TypeHandle);
            // As Program.Main: the server comes from bfonlineserver.txt in the user's data folder.
            File.WriteAllText(Path.Combine(_app, "bfonlineserver.txt"), _server.Url + "\r\n1");
            Session.Documents.LocalUserAppDataPath = _app;
            Session.ApiClient.ApiUrl = Session.Configuration.GetConnectionString();
            // Signed out, as a new program starts: no token, no client of the server of a test before.
            Session.ApiClient.LoginToken = null;
            Session.ApiClient.Token = null;
            typeof(Syveza.BFOnline.Library.WebApiClientClass).GetField("_restClient", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(Session.ApiClient, null);
            Session.Translate.Language = "";
            // No page of a test before still listens for the workspace's logout (the session outlives the pages).
            typeof(Syveza.Invoices).GetField("onLogoutEvent", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(Session.Invoices, null);
            _login = new LoginForm();
            _login.Show();
        }

        public void Dispose()
        {
            // The pages outlive their server and their test: a page left in a workspace no longer answers the
            // session's logout, and its hub ends before its server does (a lost hub is built again from the server).
            foreach (var p in _pages)
            {
                Session.Invoices.onLogout -= (Syveza.Invoices.onLogoutEventHandler)Delegate.CreateDelegate(typeof(Syveza.Invoices.onLogoutEventHandler), p,
                    typeof(CompanySelectionForm).GetMethod("Invoices_onLogout", BindingFlags.Instance | BindingFlags.NonPublic));
                EndHub(p);
            }
            var page = Page;
            if (page != null) page.Dispose();
            _login.Dispose();
            typeof(Syveza.Exceptions).GetField("onErrorEvent", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(Session.Exceptions, null);
            Session.Invoices.ClearAllCache();
            _server.Dispose();
            Directory.Delete(_app, true);
        }

        /// <summary>The page's hub connection ends without being built again (its error handler taken off first).</summary>
        static void EndHub(CompanySelectionForm page)
        {
            var hub = Get<Microsoft.AspNet.SignalR.Client.HubConnection>(page, "hubConnection");
            if (hub == null) return;
            hub.Error -= Get<Action<Exception>>(page, "hubErrorHandler");
            hub.Stop();
        }

        static T Get<T>(object owner, string field)
        {
            for (var t = owner.GetType(); t != null; t = t.BaseType)
            {
                var f = t.GetField(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
                if (f != null) return (T)f.GetValue(owner);
                // A Visual Basic WithEvents field is a property.
                var p = t.GetProperty(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.DeclaredOnly);
                if (p != null) return (T)p.GetValue(owner);
            }
            throw new MissingFieldException(field);
        }

        static void Call(object owner, string method, params object[] args)
        {
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
        }

        /// <summary>Lets the screen work until done or the time is up; the page then shown ends with the test.</summary>
        void PumpUntil(Func<bool> done, int milliseconds = 10000)
        {
            for (var end = DateTime.Now.AddMilliseconds(milliseconds); !done() && DateTime.Now < end; Thread.Sleep(10))
                Application.DoEvents();
            if (Page != null) _pages.Add(Page);
        }

        CompanySelectionForm Page => Get<CompanySelectionForm>(_login, "_frm");

        void TypeLogin(string email, string password)
        {
            Get<TextEdit>(_login, "txtEmail").Text = email;
            Get<ButtonEdit>(_login, "txtPassword").Text = password;
            Call(_login, "loginButton_Click", _login, EventArgs.Empty);
        }

        CompanySelectionForm LogIn()
        {
            TypeLogin("anna@nordlys.example", "Anna-2024!");
            PumpUntil(() => Page != null && !_login.Visible);
            return Page;
        }

        static List<CompaniesContainer> Containers(CompanySelectionForm page)
        {
            return Get<TablePanel>(page, "tablePanel1").Controls.OfType<CompaniesContainer>().ToList();
        }

        static CustomerInfo Company(CompanySelectionForm page, string serial)
        {
            return Containers(page).SelectMany(c => c.companyLists).Single(x => x.Serial == serial);
        }

        static void Open(CompanySelectionForm page, string serial)
        {
            Call(page, "CtrlContainer_handleCompanyClicked", page, new CompanyClickedEventArgs() { customerInfo = Company(page, serial), viewNameToOpen = "" });
        }

        [Fact]
        public void LoginRefusesAWrongPasswordWaitsForEmptyFieldsAndOpensTheCompanyPage()
        {
            var error = Get<LabelControl>(_login, "lblErrorText");
            TypeLogin("anna@nordlys.example", "wrong");
            Assert.True(error.Visible);
            Assert.Equal("The e-mail address or the password is wrong.", error.Text);

            TypeLogin("anna@nordlys.example", "");
            TypeLogin("", "Anna-2024!");
            Assert.Null(Page);
            Assert.True(_login.Visible);

            var page = LogIn();
            Assert.True(page.Visible);
            Assert.False(_login.Visible);
            // The stand-in, as a server without a hub, names no hub address: the failed start is
            // swallowed once, the connection is not rebuilt over and over.
            var hub = Get<object>(page, "hubConnection");
            Assert.NotNull(hub);
            PumpUntil(() => false, 1000);
            Assert.Same(hub, Get<object>(page, "hubConnection"));
        }

        [Fact]
        public void CompanyPageListsFiltersMarksAndCountsTheSeededCompanies()
        {
            var page = LogIn();
            Func<string[]> shown = () => Containers(page).Select(c => c.companyName).ToArray();
            // Every organisation has a row of its own height, so all three show at once.
            Assert.Equal(new[] { "Nordlys A/S", "Fjord Kontrakter ApS", "Gammel Handel ApS" }, shown());
            var panel = Get<TablePanel>(page, "tablePanel1");
            Assert.All(Containers(page), c => Assert.InRange(c.Bottom, 1, panel.ClientSize.Height));

            // The first document count of Nordlys: the three invoices of its inbox.
            var nordlys = Containers(page)[0];
            var list = Get<ImageListBoxControl>(nordlys, "imageListBoxControl1");
            var count = new SimpleContextButton() { Name = "firstCountButton" };
            Call(nordlys, "imageListBoxControl1_CustomizeContextItem", list, new DevExpress.XtraEditors.ViewInfo.ListBoxControlContextButtonCustomizeEventArgs(count, Company(page, "10001"), 0));
            PumpUntil(() => count.Caption != null);
            Assert.Equal("3", count.Caption);

            // Gammel Handel becomes a favourite: on the next visit the favourites stand first, in the server's order.
            var gammel = Containers(page)[2];
            Call(gammel, "imageListBoxControl1_ContextButtonClick", Get<ImageListBoxControl>(gammel, "imageListBoxControl1"), new ContextItemClickEventArgs(new SimpleContextButton() { Name = "favoriteContextButton" }, Company(page, "30001")));
            Assert.True(Company(page, "30001").isFavorite);
            Call(page, "TopBarControl1_LogoutButtonClicked", page, EventArgs.Empty);
            Get<SimpleButton>(page.Controls.OfType<LogoutControl>().Single(), "btnOkModal").PerformClick();
            page = LogIn();
            Assert.Equal(new[] { "Gammel Handel ApS", "Nordlys A/S", "Fjord Kontrakter ApS" }, shown());

            var filter = Get<TextEdit>(page, "txtFilter");
            filter.Text = "fjord";
            Call(page, "txtFilter_KeyDown", filter, new KeyEventArgs(Keys.Enter));
            Assert.Equal(new[] { "Fjord Kontrakter ApS" }, shown());

            // The inactive company is listed, and opening it is refused with the program's text.
            filter.Text = "";
            Call(page, "txtFilter_KeyDown", filter, new KeyEventArgs(Keys.Enter));
            Open(page, "30001");
            var dialog = page.Controls.OfType<DialogControl>().Single();
            Assert.Equal("This company's database is no longer active.", Get<DevExpress.XtraLayout.SimpleLabelItem>(dialog, "lblMessage").Text);
            Assert.Empty(page.Controls.OfType<Faktura.MasterControl_Invoices>());
        }

        [Fact]
        public void InvoiceCompanyOpensItsWorkspaceOverTheWholeCompanyPage()
        {
            var page = LogIn();
            page.ClientSize = new System.Drawing.Size(1400, 900);
            Open(page, "10001");
            PumpUntil(() => page.Controls.OfType<Faktura.MasterControl_Invoices>().Any());
            var master = page.Controls.OfType<Faktura.MasterControl_Invoices>().Single();
            Application.DoEvents();

            Assert.False(Get<Control>(page, "mainWindow").Visible);
            Assert.Equal(page.ClientRectangle, master.Bounds);
            // Menu, folder tree, fields, list and document, status bar: each shows, inside the window.
            foreach (var name in new[] { "MainMenu", "MenuTree", "FrontFields", "ctrlMainContents", "Statusbar" })
            {
                var part = Get<Control>(master, name);
                var bounds = page.RectangleToClient(part.RectangleToScreen(part.ClientRectangle));
                Assert.True(part.Visible, name);
                Assert.True(page.ClientRectangle.Contains(bounds), name + " " + bounds);
                Assert.True(bounds.Width > 100 && bounds.Height > 15, name + " " + bounds);
            }
            // The billing warnings of the unpaid company stand over the workspace.
            var warnings = page.Controls.OfType<DialogControl>().Select(d => Get<DevExpress.XtraLayout.SimpleLabelItem>(d, "lblMessage").Text).ToList();
            Assert.Contains("This company will be deactivated in 5 days.", warnings);
            Assert.Contains(warnings, w => w.Contains("3 days"));
            Assert.True(page.Controls.GetChildIndex(page.Controls.OfType<DialogControl>().First()) < page.Controls.GetChildIndex(master));
        }

        [Fact]
        public void LogoutAfterAWorkspaceReturnsToTheLoginWindow()
        {
            var page = LogIn();
            Open(page, "20001");
            PumpUntil(() => page.Controls.OfType<ContractArchive.MasterControl>().Any());
            // The workspace's "change company" hands back to the company page.
            var hub = Get<Microsoft.AspNet.SignalR.Client.HubConnection>(page, "hubConnection");
            Session.Invoices.Logout();
            Assert.Empty(page.Controls.OfType<ContractArchive.MasterControl>());
            Assert.True(Get<Control>(page, "mainWindow").Visible);
            // The hub goes back to a connection without the company.
            PumpUntil(() => Get<Microsoft.AspNet.SignalR.Client.HubConnection>(page, "hubConnection") != hub
                && Get<Microsoft.AspNet.SignalR.Client.HubConnection>(page, "hubConnection").State == Microsoft.AspNet.SignalR.Client.ConnectionState.Connected);
            Assert.DoesNotContain(Get<Microsoft.AspNet.SignalR.Client.HubConnection>(page, "hubConnection").Headers.Keys, k => k == "Serial");

            Call(page, "TopBarControl1_LogoutButtonClicked", page, EventArgs.Empty);
            var prompt = page.Controls.OfType<LogoutControl>().Single();
            Assert.Equal("Do you want to log out?", Get<DevExpress.XtraLayout.SimpleLabelItem>(prompt, "lblMessage").Text);
            Get<SimpleButton>(prompt, "btnOkModal").PerformClick();

            Assert.True(_login.Visible);
            Assert.True(page.IsDisposed || !page.Visible);
            Assert.Equal("", Get<TextEdit>(_login, "txtEmail").Text);
        }

        [Fact]
        public void AQuickDoubleClickOpensTheArchiveOnceAndItsCtrlNShowsAnEmptyEditor()
        {
            var page = LogIn();
            var list = Get<ImageListBoxControl>(Containers(page).Single(c => c.companyLists.Any(x => x.Serial == "20001")), "imageListBoxControl1");
            var row = list.GetItemRectangle(Enumerable.Range(0, list.Items.Count).Single(i => ((CustomerInfo)list.GetItem(i)).Serial == "20001"));
            // Both clicks come within the 100 ms that the first click's open waits.
            Ui.Raise(list, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, row.X + 20, row.Y + 5, 0));
            Ui.Raise(list, "OnMouseDoubleClick", new MouseEventArgs(MouseButtons.Left, 2, row.X + 20, row.Y + 5, 0));
            PumpUntil(() => page.Controls.OfType<ContractArchive.MasterControl>().Any());
            PumpUntil(() => false, 1000);
            var master = page.Controls.OfType<ContractArchive.MasterControl>().First();   // the one in front
            var contracts = Get<Control>(master, "contractList1");
            var grid = Get<Control>(contracts, "dg");
            grid.Focus();

            // Ctrl+N as the focused list's key: the form hands it to the menu's "New Ctrl+N".
            object[] key = { Message.Create(grid.Handle, 0x100, (IntPtr)(int)Keys.N, IntPtr.Zero), Keys.Control | Keys.N };
            Assert.True((bool)typeof(Control).GetMethod("ProcessCmdKey", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, key));
            Assert.True(Get<Control>(master, "itemDetails1").Visible);
            Assert.False(contracts.Visible);
            Assert.Single(page.Controls.OfType<ContractArchive.MasterControl>());
        }

        [Fact]
        public void UserAndProfilePagesTakeTheirOwnHeightOnTheCompanyPage()
        {
            var page = LogIn();
            var panel = Get<TablePanel>(page, "tablePanel1");
            // The users carry their out-of-office state, so the user list opens; it fills the page.
            Call(page, "loadUsersSettingsPage");
            var users = panel.Controls.OfType<UsersSettings>().Single();
            Assert.Contains(users.users, u => u.Login == "bo@nordlys.example");
            Assert.Equal(panel.ClientSize.Height, users.Height);
            // The profile page is docked to the top: it keeps its own height, not one 26-pixel row.
            Call(page, "loadProfileSettingsPage");
            Assert.True(panel.Controls.OfType<ProfileSettings>().Single().Height > 400);
        }
    }
}
