/*
 * Drags the VendorName header border 60 pixels to the right with raw mouse events on the list
 * grid. The test then checks the width, the user setting that stores it, and a new MasterControl
 * built afterwards.
 */
using System.Linq;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using Infragistics.Win.UltraWinGrid;
using Xunit;

namespace ContractArchive.Tests
{
    public partial class ContractJobTests
    {
        /// <summary>A column's width dragged by its header's border is stored for the user and shown when the list opens again.</summary>
        [Fact]
        public void AColumnWidthDraggedIsStoredAndKeptWhenTheListOpensAgain()
        {
            var grid = One<UltraGrid>();
            var vendor = grid.Columns["VendorName"];
            // The drag starts one pixel inside the column's right edge, halfway down the header
            // row.
            int border = grid.GetColumnDisplayRectangle(vendor.Index, false).Right - 1, y = grid.ColumnHeadersHeight / 2, width = vendor.Width;
            Ui.Raise(grid, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, border, y, 0));
            Ui.Raise(grid, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, border + 60, y, 0));
            Ui.Raise(grid, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, border + 60, y, 0));
            // The column grows by exactly the 60 pixels moved.
            Assert.Equal(width + 60, vendor.Width);

            // UserSettings takes the session by ref, and a readonly field like _session cannot be
            // passed by ref outside a constructor, so a local copy is used.
            var session = _session;
            var stored = new Syveza.Entities.UserSettings(ref session);
            // The width is stored as text under a key named after the column.
            Assert.Equal((width + 60).ToString(), stored.GetSetting("CONTRACTLIST_COLWIDTH_VENDORNAME", "").Value);
            // The new form has the first form's size, so the grid is laid out the same way.
            using (var form = new Form { ShowInTaskbar = false, Size = _form.Size })
            {
                var again = new MasterControl { Dock = DockStyle.Fill };
                again.Initialize();
                form.Controls.Add(again);
                form.Show();
                // DoEvents lets the new form finish showing and laying out before the width is
                // read.
                Application.DoEvents();
                Assert.Equal(width + 60, All(again).OfType<UltraGrid>().Single().DisplayLayout.Bands[0].Columns["VendorName"].Width);
            }
        }
    }
}
