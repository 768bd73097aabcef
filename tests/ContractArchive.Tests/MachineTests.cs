/*
 * Tests the contract grid's column filters by driving them as a user does: Filter clicks near the
 * right end of a column header, then types into the filter menu and presses Enter, or clicks its
 * first entry to clear the filter; each test then reads the contract numbers left in the list.
 */
using System.Windows.Forms;
using Syveza.Tests.Shared;
using Infragistics.Win.UltraWinGrid;
using Xunit;

namespace ContractArchive.Tests
{
    public partial class ContractJobTests
    {
        /// <summary>A column's filter entry, opened by its header's filter button: the text typed and Enter, or "(All)" for null.</summary>
        void Filter(string column, string text)
        {
            var grid = One<UltraGrid>();
            int index = grid.Columns[column].Index;
            // Row index -1 gives the header cell's rectangle; the click lands 10 pixels in from
            // its right edge, at half its height, where the filter button sits.
            var header = grid.GetCellDisplayRectangle(index, -1, false);
            var click = new MouseEventArgs(MouseButtons.Left, 1, header.Width - 10, header.Height / 2, 0);
            Ui.Raise(grid, "OnColumnHeaderMouseClick", new DataGridViewCellMouseEventArgs(index, -1, click.X, click.Y, click));
            var entry = Ui.Get<ContextMenuStrip>(grid, "_filter");
            // Entry 0 is the "(All)" item that clears the column's filter; entry 1 is the text box
            // read when Enter is pressed.
            if (text == null) { entry.Items[0].PerformClick(); return; }
            var box = (ToolStripTextBox)entry.Items[1];
            box.Text = text;
            Ui.Raise(box.TextBox, "OnKeyDown", new KeyEventArgs(Keys.Enter));
        }

        [Fact]
        public void FiltersTypedForTwoColumnsNarrowTheListAndClearingOneRestoresIt()
        {
            // "nord" leaves only C-100; adding "101" on ContractNo then empties the list, so the
            // two filters apply together; clearing VendorName leaves only the ContractNo filter,
            // which matches C-101.
            Filter("VendorName", "nord");
            Assert.Equal(new object[] { "C-100" }, ContractNumbers);
            Filter("ContractNo", "101");
            Assert.Empty(ContractNumbers);

            Filter("VendorName", null);
            Assert.Equal(new object[] { "C-101" }, ContractNumbers);
        }

        [Fact]
        public void ADateTypedAsTheListShowsItInPartOrAsAWholeDateFindsItsContract()
        {
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture;   // as start.sh runs (C.UTF-8): the list shows yyyy-MM-dd
            var expires = System.DateTime.Today.AddDays(265);   // C-101's
            // Only the year and month of the date, as a part of the text the list shows, is enough
            // to match.
            Filter("ExpireDate", expires.ToString("yyyy-MM", culture));
            Assert.Equal(new object[] { "C-101" }, ContractNumbers);
            // The whole date in month/day/year order, unlike the list's order, still finds the
            // contract, so the filter reads the text as a date rather than only matching the
            // displayed text.
            Filter("ExpireDate", expires.ToString("M/d/yyyy", culture));
            Assert.Equal(new object[] { "C-101" }, ContractNumbers);
        }
    }
}
