/*
 * Checks how PDFViewer splits a PDF, using generated files whose pages each have a different width
 * so every output page can be traced back to its source page. MakePdf builds the source in a
 * per-test temporary folder, and can draw a CODE_128 barcode onto one page. PageWidths reads those
 * widths back from each output file. The constructor creates the folder and Dispose deletes it
 * with everything written there.
 */
using System;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using Xunit;

namespace SyveZa.Controls.PDF.Tests
{
    public class PdfSplitTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());

        public PdfSplitTests() { Directory.CreateDirectory(_dir); }
        public void Dispose() { Directory.Delete(_dir, true); }

        /// <summary>A PDF whose pages are 100, 200, ... points wide; the page numbered barcodePage carries the barcode.</summary>
        private string MakePdf(int pages, int barcodePage = 0, string barcode = null)
        {
            var file = Path.Combine(_dir, Guid.NewGuid() + ".pdf");
            using (var pdf = new PdfDocument())
            {
                for (int i = 1; i <= pages; i++)
                {
                    var page = pdf.AddPage();
                    // Page i is 100 * i + 300 points wide, so a three-page file has widths 400,
                    // 500 and 600.
                    page.Width = XUnit.FromPoint(100 * i + 300);
                    page.Height = XUnit.FromPoint(500);
                    // The default barcodePage of 0 matches no page, because i starts at 1.
                    if (i != barcodePage) continue;
                    var writer = new ZXing.BarcodeWriter { Format = ZXing.BarcodeFormat.CODE_128 };
                    writer.Options.Width = 300;
                    writer.Options.Height = 80;
                    var png = new MemoryStream();
                    writer.Write(barcode).Save(png, ImageFormat.Png);
                    using (var g = XGraphics.FromPdfPage(page))
                        g.DrawImage(XImage.FromStream(png), 20, 20, 300, 80);
                }
                pdf.Save(file);
            }
            return file;
        }

        /// <summary>
        /// Widths are rounded to whole points so they compare exactly with values such as 400.0.
        /// </summary>
        private static double[] PageWidths(string file)
        {
            using (var pdf = PdfReader.Open(file, PdfDocumentOpenMode.Import))
                return pdf.Pages.Cast<PdfPage>().Select(p => Math.Round(p.Width.Point)).ToArray();
        }

        [Fact]
        public void ThreePagePdfSplitsIntoOneFilePerPageInOrder()
        {
            var files = new PDFViewer().PDFSplitAllPages(MakePdf(3), _dir);

            // Each output file must hold exactly one page, and the files must come back in source
            // page order.
            Assert.Equal(new[] { 400.0, 500.0, 600.0 }, files.Select(f => PageWidths(f).Single()));
        }

        [Fact]
        public void PdfSplitsOnTheBarcodePageWhichIsLeftOut()
        {
            var source = MakePdf(5, 3, "SEPARATOR");
            var output = Path.Combine(_dir, "out");
            var viewer = new PDFViewer();

            // The lower-case search text with spaces around it still finds page 3, so the lookup
            // ignores case and the outer spaces.
            Assert.Equal(new[] { 3 }, viewer.GetBarcodePages(source, " separator ", 300));
            // Pages 1 and 2 (400, 500) and pages 4 and 5 (700, 800) become two files; the
            // 600-point barcode page appears in neither.
            var files = viewer.PdfSplitOnBarcode(source, "SEPARATOR", output, 300, _dir);

            Assert.Equal(2, files.Count);
            Assert.Equal(new[] { 400.0, 500.0 }, PageWidths(files[0]));
            Assert.Equal(new[] { 700.0, 800.0 }, PageWidths(files[1]));
            Assert.All(files, f => Assert.Equal(output, Path.GetDirectoryName(f)));
            // The source file is gone after the split.
            Assert.False(File.Exists(source));
        }
    }
}
