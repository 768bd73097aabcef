/*
 * Checks that the main menu's AddCreditor tool opens the creditor form with its OK button shown,
 * and that confirming the filled form stores a creditor that the API then returns by number with
 * the name typed and DKK as its currency.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using BFOnline.Creditor;
using ContractArchive.Controls;
using Infragistics.Win.UltraWinToolbars;
using Syveza.Tests.Shared;
using Xunit;

namespace ContractArchive.Tests
{
    /// <summary>Creditors area: the archive's Creditors ▸ Add.</summary>
    public partial class ContractJobTests
    {
        /// <summary>
        /// Flattens a tool strip's items depth first: each item, then the items of its drop-down,
        /// recursively, so an entry nested in any menu level can be found by its text.
        /// </summary>
        static IEnumerable<ToolStripItem> Items(ToolStripItemCollection items) =>
            items.Cast<ToolStripItem>().SelectMany(i => new[] { i }.Concat(i is ToolStripDropDownItem d ? Items(d.DropDownItems) : Enumerable.Empty<ToolStripItem>()));

        [Fact]
        public void CreditorsAddShowsOkAndSavesTheNewCreditorWithTheCompanysDefaultCurrency()
        {
            // The caption is read from the toolbar manager's AddCreditor tool, and the click below
            // looks for the tool strip item with that same text, so a changed caption does not
            // break the lookup.
            var caption = Ui.Get<UltraToolbarsManager>(One<MainMenuCtrl>(), "ultraToolbarsManager1").Tools["AddCreditor"].SharedProps.Caption;
            bool ok = false;
            // The modal CreditorForm is filled once it appears, after the menu click; if OK is
            // hidden, the form is closed instead so the modal loop ends and the test fails on
            // Assert.True(ok) rather than hanging.
            Ui.Answer<CreditorForm>(form =>
            {
                var editor = Ui.Get<CreditorControl>(form, "Cred");
                Ui.Get<TextBox>(editor, "txtName").Text = "Vestkyst Vinduespolering";
                Ui.Get<TextBox>(editor, "txtNo").Text = "7001";
                var button = Ui.Get<Button>(editor, "btnOK");
                ok = button.Visible;
                if (ok) button.PerformClick(); else form.Close();
            }, () => All(_master).OfType<ToolStrip>().SelectMany(s => Items(s.Items)).First(i => i.Text == caption).PerformClick());

            Assert.True(ok);
            var saved = _session.ApiClient.GetCreditorByNumber("7001");
            Assert.Equal("Vestkyst Vinduespolering", saved.Name);
            Assert.Equal("DKK", saved.CurrencyCode);
        }
    }
}
