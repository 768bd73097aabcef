// Stand-in for the Infragistics grid-to-Excel exporter (UltraWinGrid.ExcelExport, Documents.Excel),
// not the vendor's code: the grid's visible columns and rows are written as an .xlsx workbook through
// the MiniExcel package. Written from the callers in this tree.
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using Infragistics.Documents.Excel;
using MiniExcelLibs;

namespace Infragistics.Documents.Excel
{
    public enum WorkbookFormat { Excel97To2003, Excel2007 }
}

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
    public class UltraGridExcelExporter : Component
    {
        public UltraGridExcelExporter() { }
        public UltraGridExcelExporter(IContainer container) { container?.Add(this); }

        /// <summary>Writes the grid as it shows (visible columns in their order under their captions,
        /// rows as filtered and sorted, hidden rows left out) to an .xlsx file, replacing an existing one.</summary>
        public void Export(UltraGrid grid, string fileName, WorkbookFormat format)
        {
            var band = grid.DisplayLayout.Bands[0];
            var columns = band.Columns.Where(c => !c.Hidden)
                .OrderBy(c => c.Header.VisiblePosition < 0 ? int.MaxValue : c.Header.VisiblePosition).ThenBy(c => c.Index).ToList();
            var table = new DataTable("Sheet1");
            foreach (var c in columns)
            {
                string name = c.Header.Caption;
                for (int n = 2; table.Columns.Contains(name); n++) name = c.Header.Caption + " (" + n + ")";
                Type type = Nullable.GetUnderlyingType(c.DataType) ?? c.DataType;
                bool plain = type.IsPrimitive || type == typeof(decimal) || type == typeof(DateTime) || type == typeof(string);
                table.Columns.Add(name, plain ? type : typeof(string));
            }
            foreach (var row in grid.Rows.Where(r => !r.Hidden))
            {
                var values = new object[columns.Count];
                for (int i = 0; i < columns.Count; i++)
                {
                    object v = row.GetCellValue(columns[i]);
                    values[i] = v == null || v == DBNull.Value ? DBNull.Value
                        : table.Columns[i].DataType == typeof(string) ? columns[i].Text(v) : v;
                }
                table.Rows.Add(values);
            }
            MiniExcel.SaveAs(fileName, table, excelType: ExcelType.XLSX, overwriteFile: true);
        }

        public void Export(UltraGrid grid, string fileName) { Export(grid, fileName, WorkbookFormat.Excel2007); }
    }
}
