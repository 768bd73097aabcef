// Stand-in for two answers of the BFOnline API that are more than SQL:
// - p_SaveExcelReportOrder (through Document/ExecuteDB, 004 ExcelReports.saveExcelReport): the order is
//   stored, and the report is made as the server would mail it: the report's Query (ExcelReports table)
//   run on the company's stored invoices, written as an .xlsx (MiniExcel) into the order row and into
//   DATA/ExcelReports/. An order of the same report by the same user for the same day answers one row,
//   which the program reads as "the report exists"; a new order answers no table.
// - Document/GetPdfFromHtml (001 frmExport): the HTML's text, without its tags, on A4 pages (PDFsharp),
//   answered as the FileInfo the program reads ({FileName, FileData}).
using System.Data;
using System.Globalization;
using System.Net;
using System.Text.Json;
using System.Text.RegularExpressions;
using MiniExcelLibs;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace BFOnlineServer;

static class Creditors
{
    /// <summary>Answers the two requests above; false for any other.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, string body, Store store, string serial, string dataDir)
    {
        if (path.Equals("api/Document/GetPdfFromHtml", StringComparison.OrdinalIgnoreCase))
        {
            var html = JsonSerializer.Deserialize<string>(body);
            ctx.Response.ContentType = "application/json; charset=utf-8";
            await ctx.Response.WriteAsync(JsonSerializer.Serialize(new { FileName = "document.pdf", FileData = PdfFromHtml(html) }));
            return true;
        }
        if (!path.Equals("api/Document/ExecuteDB", StringComparison.OrdinalIgnoreCase) || !body.Contains("p_SaveExcelReportOrder", StringComparison.OrdinalIgnoreCase))
            return false;
        using var doc = JsonDocument.Parse(body);
        if (!string.Equals(doc.RootElement.GetProperty("SpName").GetString(), "p_SaveExcelReportOrder", StringComparison.OrdinalIgnoreCase)) return false;
        var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        foreach (var p in doc.RootElement.GetProperty("Parameters").EnumerateArray())
            values[p.GetProperty("parameterName").GetString().Trim().TrimStart('@')] = p.GetProperty("Value").ToString();
        var day = DateTime.Parse((string)values["Receive_Date"], CultureInfo.InvariantCulture);
        values["Receive_Date"] = day.Date.ToString(Store.DateFormat, CultureInfo.InvariantCulture);
        values["Id"] = Guid.NewGuid().ToString();

        DataSet answer;
        using (var c = store.OpenCompany(serial))
        {
            answer = store.Run(c, @"SELECT Id FROM ExcelReportOrders
                WHERE Report_ID = @Report_ID AND User_ID = @User_ID AND date(Receive_Date) = date(@Receive_Date)", values);
            if (answer.Tables[0].Rows.Count == 0)
            {
                var report = store.Run(c, "SELECT Name, Query FROM ExcelReports WHERE ID = @Report_ID", values).Tables[0].Rows[0];
                var rows = store.Run(c, (string)report["Query"], values).Tables[0];
                var file = Path.Combine(dataDir, "ExcelReports", $"{report["Name"]} {day:yyyy-MM-dd} {values["Email"]}.xlsx");
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                MiniExcel.SaveAs(file, rows, overwriteFile: true);
                values["FileName"] = Path.GetFileName(file);
                values["FileData"] = File.ReadAllBytes(file);
                store.Run(c, @"INSERT INTO ExcelReportOrders (Id, Report_ID, User_ID, Email, Receive_Date, Created, FileName, FileData)
                    VALUES (@Id, @Report_ID, @User_ID, @Email, @Receive_Date, getdate(), @FileName, @FileData)", values);
                answer = new DataSet("NewDataSet");
            }
        }
        ctx.Response.ContentType = "application/xml; charset=utf-8";
        await ctx.Response.WriteAsync(Store.ToXml(answer));
        return true;
    }

    /// <summary>The HTML's text (block ends as line breaks, entities decoded) on A4 pages.</summary>
    static byte[] PdfFromHtml(string html)
    {
        lock (typeof(Creditors))
            GlobalFontSettings.FontResolver ??= new PackageFonts();
        var text = Regex.Replace(html ?? "", @"<(script|style)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
        text = Regex.Replace(text, @"<(br|/p|/div|/tr|/h\d|/li|/table)[^>]*>", "\n", RegexOptions.IgnoreCase);
        text = Regex.Replace(text, @"</t[dh]>", "  ", RegexOptions.IgnoreCase);
        text = WebUtility.HtmlDecode(Regex.Replace(text, "<[^>]+>", ""));
        var pdf = new PdfDocument();
        var font = new XFont("Arial", 10);
        XGraphics g = null;
        double y = 0, bottom = 0;
        foreach (var raw in text.Split('\n'))
        {
            var line = Regex.Replace(raw, @"[ \t\r]+", " ").Trim();
            if (line.Length == 0 && y == 40) continue;
            if (g == null || y > bottom)
            {
                g?.Dispose();
                var page = pdf.AddPage();
                page.Width = XUnit.FromMillimeter(210);
                page.Height = XUnit.FromMillimeter(297);
                g = XGraphics.FromPdfPage(page);
                y = 40;
                bottom = page.Height.Point - 40;
            }
            g.DrawString(line, font, XBrushes.Black, 40, y);
            y += 14;
        }
        g?.Dispose();
        if (pdf.PageCount == 0) pdf.AddPage();
        using var ms = new MemoryStream();
        pdf.Save(ms);
        return ms.ToArray();
    }

    /// <summary>The regular and bold faces that ship inside PDFsharp's package.</summary>
    sealed class PackageFonts : IFontResolver
    {
        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) => new(bold ? "Bold" : "Regular", false, italic);
        public byte[] GetFont(string faceName) => faceName == "Bold" ? PdfSharp.WPFonts.FontDataHelper.SegoeWPBold : PdfSharp.WPFonts.FontDataHelper.SegoeWP;
    }
}
