using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Syveza.Tests.Shared;
using SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Controls;
using SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Forms;
using static Syveza.Tests.Shared.Ui;
using Xunit;

namespace BFOnline.Creditor.Tests
{
    /// <summary>
    /// Tools ▸ Travel capture setup (001 frmCaptureSetup) as 012's menu opens it in the invoice workspace,
    /// whose creditor service (019 Creditors) loads the session's creditors, against the server stand-in.
    /// </summary>
    public class ToolsTests : SignedInTests
    {
        public ToolsTests()
        {
            new Creditors(_session);
        }

        static UltraCombo Vendor(frmCaptureSetup setup) => Get<UltraCombo>(Get<ctrlCreditcardSetup>(setup, "_creditcardSetup"), "cboVendor");

        [Fact]
        public void TravelSetupListsTheCreditorsAndKeepsTheChosenCardVendor()
        {
            using (var setup = new frmCaptureSetup())
            {
                setup.Show();
                var vendor = Vendor(setup);
                var names = _session.ApiClient.GetCreditors(null).Select(c => c.Name).OrderBy(n => n);
                Assert.Equal(new[] { "" }.Concat(names), ((Dictionary<string, string>)vendor.DataSource).Values);

                // A name that no creditor's name holds is cleared when the field is left.
                vendor.Text = "Kontorhuset";
                Raise(vendor, "OnLeave", EventArgs.Empty);
                Assert.Equal("", vendor.Text);

                vendor.Text = "Kontorland A/S";
                ((Button)setup.AcceptButton).PerformClick();
            }
            _session.Configuration.ClearCache();
            Assert.Equal("5001", _session.Configuration.GetKeyValue("TRAVEL_DEFAULT_CREDITCARD_VENDOR"));
            using (var again = new frmCaptureSetup())
            {
                again.Show();
                Assert.Equal("Kontorland A/S", Vendor(again).Text);
            }
        }
    }
}
