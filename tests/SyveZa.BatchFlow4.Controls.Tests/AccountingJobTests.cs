using System;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using BFOnlineServer.Tests;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using Syveza;
using SyveZa.BatchFlow4.Controls.CustomList;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// Job 6: the accounting lines ("Kontering") of an invoice in ctrlCustomList, against the server
    /// stand-in with fresh data, set up as the invoice workspace does when it shows an invoice.
    /// </summary>
    public class AccountingJobTests : IDisposable
    {
        // The DevExpress stand-in raises InitNewRow when the new row is made, before an editor is
        // open, so the list writes no defaults (the line's $NewId$ Id) and cannot save it.
        static readonly Guid Invoice = new Guid("88888888-0000-0000-0000-000000001002");
        readonly ServerFixture _server = new ServerFixture();
        readonly Form _form = new Form { ShowInTaskbar = false, Size = new Size(900, 400) };
        readonly ctrlCustomList _lines = new ctrlCustomList { Dock = DockStyle.Fill };
        readonly Session _session = SharedSession.Session;
        readonly string _app = Path.Combine(Path.GetTempPath(), "bfonline-app-" + Guid.NewGuid().ToString("N"));

        public AccountingJobTests()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("da-DK");
            // Log in and open the company as the login and company selection forms do.
            Directory.CreateDirectory(_app);
            File.WriteAllText(Path.Combine(_app, "bfonlineserver.txt"), _server.Url + "\r\n1");
            _session.Documents.LocalUserAppDataPath = _app;
            _session.ApiClient.ApiUrl = _session.Configuration.GetConnectionString();
            Assert.True(_session.ApiClient.ValidateUserLogin("<SYSTEM_USER>", "<SYSTEM_USER_PASSWORD>", "anna@nordlys.example", "Anna-2024!", "BatchFlow", true, ""));
            var user = _session.Users.GetByLogin("anna@nordlys.example");
            Assert.True(_session.ApiClient.ValidateCompanyLogin("10001"));
            _session.Invoices.CurrentDatabase = _session.Invoices.GetDatabase("10001");
            _session.Configuration.ClearCache();
            _session.Users.CurrentUser = _session.Users.GetCompanyUserById(user.Id);
            _session.Users.CurrentUser.UserInfo = user;
            _session.Configuration.Check();

            // The inbox is open and the invoice shown; the accounting pane gets the invoice.
            var inbox = _session.TreeMenuItems.Item(new Guid("55555555-0000-0000-0000-000000000001"));
            _session.AccessControl.SecurityContext = inbox.Id;
            _session.Invoices.TreeMenuClick(inbox);
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(Invoice);
            _form.Controls.Add(_lines);
            _form.Show();
            _lines.Initialize(_session, (string[])null);
            _lines.Item = Invoice;
            Application.DoEvents();
        }

        public void Dispose()
        {
            _form.Dispose();
            _session.Invoices.ClearAllCache();
            _server.Dispose();
            Directory.Delete(_app, true);
        }

        GridView View => (GridView)typeof(ctrlCustomList).GetField("gridView1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(_lines);

        /// <summary>Types a new line into the new item row, cell by cell, and saves it.</summary>
        void AddLine(string account, string amount, string text)
        {
            var view = View;
            view.AddNewRow();
            foreach (var (column, value) in new[] { ("account", account), ("amount", amount), ("text", text) })
            {
                view.FocusedColumn = view.Columns[column];
                view.ShowEditor();
                // The list keeps the editor closed once when the new item row gets the focus.
                if (view.ActiveEditor == null) view.ShowEditor();
                view.ActiveEditor.EditValue = value;
                view.ActiveEditor.IsModified = true;
                Assert.True(view.CloseEditor());
            }
            _lines.TrySave(false);
            Application.DoEvents();
        }

        DataRow[] SavedLines() => _session.ApiClient.GetCustomListLines(Invoice, "Kontering").Tables[0].Rows.Cast<DataRow>().ToArray();

        [Fact]
        public void ALineTypedIntoTheListIsSaved()
        {
            AddLine("2750", "3480,50", "Electricity, March");
            var line = Assert.Single(SavedLines());
            Assert.Equal("2750", line["account"]);
            Assert.Equal(3480.50m, line["amount"]);
            Assert.Equal("Electricity, March", line["text"]);
        }

        [Fact]
        public void ALineWithAnAccountOutsideTheChartIsRefused()
        {
            AddLine("9999", "100", "Unknown");
            Assert.Empty(SavedLines());
            Assert.True(View.HasColumnErrors);
        }
    }
}
