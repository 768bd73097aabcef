using System;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Syveza;
using Syveza.Tests.Shared;
using SyveZa.BatchFlow4.Controls.CustomerInformation.Forms;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// The tools area's screens of this part as 012's menus open them (customer information, Pleo upload),
    /// against the server stand-in with fresh data.
    /// </summary>
    public class ToolsJobTests : IDisposable
    {
        readonly ServerFixture _server = new ServerFixture();
        readonly Session _session;

        public ToolsJobTests()
        {
            _session = _server.SignIn();
        }

        public void Dispose()
        {
            _session.Invoices.ClearAllCache();
            _session.Users.CurrentUser = null;
            _session.Translate.Language = "";
            _server.Dispose();
        }

        static CustomerAddress Address(frmCustomerInformation form) =>
            (CustomerAddress)((PropertyGrid)form.Controls.OfType<PropertyGrid>().Single()).SelectedObject;

        [Fact]
        public void CustomerInformationShowsTheCompanysAddressAndKeepsTheEdit()
        {
            using (var form = new frmCustomerInformation())
            {
                form.Show();
                var address = Address(form);
                Assert.Equal("Strandvejen 12", address.Street1);
                Assert.Equal("DK", address.CountryCode);
                address.Street1 = "Havnegade 7";
                address.Town = "Aalborg";
                ((Button)form.AcceptButton).PerformClick();
            }
            using (var again = new frmCustomerInformation())
            {
                again.Show();
                Assert.Equal("Havnegade 7", Address(again).Street1);
                Assert.Equal("Aalborg", Address(again).Town);
                Assert.Equal("2900", Address(again).ZipCode);
            }
        }

        [Fact]
        public void PleoKeepsAZippedExportAndRefusesAnyOtherFile()
        {
            var zip = new MemoryStream();
            using (var archive = new ZipArchive(zip, ZipArchiveMode.Create, true))
            using (var csv = new StreamWriter(archive.CreateEntry("expenses.csv").Open()))
                csv.Write("Date,Merchant,Amount,Currency\n2026-12-01,Taxa 4x35,245.00,DKK\n");

            Assert.Equal("PLEO_UPLOAD_SUCCESS", _session.ApiClient.PleoUploadFile(zip.ToArray(), "pleo-dec.zip"));
            var refused = _session.ApiClient.PleoUploadFile(Encoding.UTF8.GetBytes("Date,Merchant,Amount"), "expenses.zip");
            Assert.Equal("The file is not a zipped Pleo export.", _session.Translate.GetText(refused));

            var kept = _session.Invoices.GetListByQuery("SELECT FileName, Entries, UserLogin FROM PleoUploads").Tables[0];
            var row = Assert.Single(kept.Rows.Cast<DataRow>());
            Assert.Equal("pleo-dec.zip", row["FileName"]);
            Assert.Equal(1, Convert.ToInt32(row["Entries"]));
            Assert.Equal("anna@nordlys.example", row["UserLogin"]);
        }
    }
}
