// Tests of the Infragistics stand-in where the program's jobs rest on it: lists shown in a grid and
// read back through rows and cells, ticks written to the table, the Excel export, toolbar clicks.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Documents.Excel;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGrid.ExcelExport;
using Infragistics.Win.UltraWinToolbars;
using MiniExcelLibs;
using Xunit;

namespace Infragistics.Tests
{
    public class GridTests
    {
        private static DataTable Invoices()
        {
            var t = new DataTable();
            t.Columns.Add("id", typeof(Guid));
            t.Columns.Add("InvoiceNo");
            t.Columns.Add("Belob", typeof(decimal));
            t.Columns.Add("Paid", typeof(bool));
            t.Rows.Add(Guid.NewGuid(), "A-1", 10.5m, false);
            t.Rows.Add(Guid.NewGuid(), "B-2", 20m, false);
            return t;
        }

        /// <summary>A grid that can be clicked as a user clicks a cell's content (a tick box).</summary>
        private class ClickableGrid : UltraGrid
        {
            public void ClickContent(int row, int column) { OnCellContentClick(new DataGridViewCellEventArgs(column, row)); }
        }

        private static ClickableGrid Shown(DataTable table, Form form)
        {
            var grid = new ClickableGrid { Dock = DockStyle.Fill };
            form.Controls.Add(grid);
            form.Show();
            grid.DataSource = table;
            return grid;
        }

        [Fact]
        public void GridShowsTheTableAndRowsReadItsCells()
        {
            var table = Invoices();
            using (var form = new Form())
            {
                // As a designer lays a grid out: settings first, then the band with a hidden column.
                var grid = new ClickableGrid { Dock = DockStyle.Fill };
                grid.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;
                var band = new UltraGridBand("Band 0", -1);
                band.Columns.AddRange(new object[] { new UltraGridColumn("id", -1, null, 0, SortIndicator.None, true) });
                grid.DisplayLayout.BandsSerializer.Add(band);
                form.Controls.Add(grid);
                form.Show();
                grid.DataSource = table;

                grid.ActiveRow = grid.Rows[1];
                grid.Rows[1].Selected = true;

                Assert.Equal(2, ((DataGridView)grid).Rows.Count);
                Assert.False(((DataGridView)grid).Columns["id"].Visible);
                Assert.Equal("B-2", grid.ActiveRow.Cells["InvoiceNo"].Value);
                Assert.Equal(table.Rows[1]["id"], grid.Selected.Rows.Single().Cells["ID"].Value);
                Assert.Null(grid.ActiveRow.Cells["DocId"]);
            }
        }

        [Fact]
        public void TickedCellIsInTheTableOnceTheRowIsCommitted()
        {
            var table = Invoices();
            using (var form = new Form())
            {
                var grid = Shown(table, form);
                var view = (DataGridView)grid;
                grid.CellChange += (s, e) => grid.PerformAction(UltraGridAction.CommitRow);

                view.CurrentCell = view.Rows[0].Cells["Paid"];
                grid.ClickContent(0, view.CurrentCell.ColumnIndex);

                Assert.Equal(true, table.Rows[0]["Paid"]);
            }
        }

        [Fact]
        public void ExcelExportWritesTheShownColumnsUnderTheirCaptions()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xlsx");
            using (var form = new Form())
            {
                var grid = Shown(Invoices(), form);
                grid.DisplayLayout.Bands[0].Columns["id"].Hidden = true;
                grid.DisplayLayout.Bands[0].Columns["InvoiceNo"].Header.Caption = "Invoice";

                new UltraGridExcelExporter().Export(grid, file, WorkbookFormat.Excel2007);
            }
            var rows = MiniExcel.Query(file, useHeaderRow: true).Cast<IDictionary<string, object>>().ToList();
            File.Delete(file);

            Assert.Equal(new[] { "Invoice", "Belob", "Paid" }, rows[0].Keys);
            Assert.Equal("B-2", rows[1]["Invoice"]);
            Assert.Equal(20m, Convert.ToDecimal(rows[1]["Belob"]));
        }

        [Fact]
        public void ComboFindsTheRowOfAKeyWhateverItsCase()
        {
            var combo = new UltraCombo { DisplayMember = "Value", ValueMember = "key" };
            combo.DataSource = new Dictionary<string, string> { { "", "" }, { "K7", "Nordic Bank" } };

            combo.Value = "k7";

            Assert.Equal("Nordic Bank", combo.Text);
            Assert.Equal("K7", combo.Value);
            Assert.True(combo.IsItemInList("nordic bank"));
        }

        [Fact]
        public void MenuClickRaisesToolClickWithTheToolKeyAndShowsNewCaptions()
        {
            var manager = new UltraToolbarsManager();
            var area = new UltraToolbarsDockArea { DockedPosition = DockedPosition.Top };
            ((ISupportInitialize)manager).BeginInit();
            area.ToolbarsManager = manager;
            var bar = new UltraToolbar("Menu") { IsMainMenuBar = true };
            bar.NonInheritedTools.AddRange(new ToolBase[] { new PopupMenuTool("file") });
            manager.Toolbars.AddRange(new[] { bar });
            var file = new PopupMenuTool("file");
            file.Tools.AddRange(new ToolBase[] { new ButtonTool("Close") });
            manager.Tools.AddRange(new ToolBase[] { file, new ButtonTool("Close") });
            ((ISupportInitialize)manager).EndInit();
            string clicked = null;
            manager.ToolClick += (s, e) => clicked = e.Tool.Key;

            manager.Tools["Close"].SharedProps.Caption = "Quit";
            var close = ((ToolStripMenuItem)((MenuStrip)area.Controls[0]).Items[0]).DropDownItems[0];
            close.PerformClick();

            Assert.Equal("Quit", close.Text);
            Assert.Equal("Close", clicked);
        }
    }
}
