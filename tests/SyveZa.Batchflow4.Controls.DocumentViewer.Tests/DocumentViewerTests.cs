/*
 * Tests a document viewer control docked in a shown 600 by 700 form. Each test writes a file into
 * its own temporary folder, shows it, and checks the page count, the current page, the rotation
 * and the colour drawn at the centre of the page view. The form is shown before Initialize is
 * called. Dispose closes the form before deleting the folder the viewer read from.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using PdfSharp.Drawing;
using Xunit;

namespace SyveZa.Batchflow4.Controls.DocumentViewer.Tests
{
    public class DocumentViewerTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        private readonly Form _form = new Form { Size = new Size(600, 700) };
        private readonly ctrlDocumentViewer _viewer = new ctrlDocumentViewer { Dock = DockStyle.Fill };

        public DocumentViewerTests()
        {
            Directory.CreateDirectory(_dir);
            _form.Controls.Add(_viewer);
            _form.Show();
            _viewer.Initialize();
        }

        public void Dispose()
        {
            _form.Dispose();
            Directory.Delete(_dir, true);
        }

        /// <summary>The colour in the middle of the page view (Mono draws a control without its children).</summary>
        private Color Middle()
        {
            Application.DoEvents();
            Control pages = _viewer;
            // Each step takes the first child that is the PDF page view, or a visible child that
            // has children of its own, until the page view is reached; if no child matches, First
            // throws.
            while (!(pages is SyveZa.BatchFlow4.Controls.DocumentUtils.FuturePdfViewer))
                pages = pages.Controls.Cast<Control>().First(c => c is SyveZa.BatchFlow4.Controls.DocumentUtils.FuturePdfViewer || c.Controls.Count > 0 && c.Visible);
            using (var bmp = new Bitmap(pages.Width, pages.Height))
            {
                pages.DrawToBitmap(bmp, new Rectangle(Point.Empty, bmp.Size));
                // Only the centre pixel is sampled, so a fill that covers the whole page passes
                // whatever the page's size or rotation.
                return bmp.GetPixel(bmp.Width / 2, bmp.Height / 2);
            }
        }

        [Fact]
        public void TwoPagePdfShowsItsPagesAndTurnsToTheSecond()
        {
            var file = Path.Combine(_dir, "two.pdf");
            using (var pdf = new PdfSharp.Pdf.PdfDocument())
            {
                for (int i = 0; i < 2; i++)
                    using (var g = XGraphics.FromPdfPage(pdf.AddPage()))
                        g.DrawRectangle(XBrushes.Red, 0, 0, 2000, 2000);
                pdf.Save(file);
            }
            int changes = 0;
            _viewer.CurrentPageChanged += (s, e) => changes++;

            _viewer.ShowDocument(file);
            _viewer.CurrentPage = 2;

            Assert.Equal(2, _viewer.PageCount);
            Assert.Equal(2, _viewer.CurrentPage);
            // The count covers both ShowDocument and the turn to page two, which means each of
            // them raised the event once.
            Assert.Equal(2, changes);
            _viewer.ViewRotation = Rotations.Rotate90;
            Assert.Equal(Rotations.Rotate90, _viewer.ViewRotation);
            var red = Middle();
            Assert.True(red.R > 200 && red.G < 50, red.ToString());
        }

        [Fact]
        public void PngShowsAsOnePageAndUnknownFilesClearTheViewer()
        {
            var file = Path.Combine(_dir, "scan.png");
            using (var png = new Bitmap(300, 400))
            {
                using (var g = Graphics.FromImage(png)) g.Clear(Color.Blue);
                png.Save(file, System.Drawing.Imaging.ImageFormat.Png);
            }

            // The cache path as 004 Document joins it, with "\".
            _viewer.ShowDocument(_dir + @"\scan.png");

            Assert.Equal(1, _viewer.PageCount);
            var blue = Middle();
            Assert.True(blue.B > 200 && blue.R < 50, blue.ToString());

            File.WriteAllText(Path.Combine(_dir, "note.txt"), "x");
            _viewer.ShowDocument(Path.Combine(_dir, "note.txt"));
            // A text file yields no pages, so the viewer is left empty rather than still showing
            // the earlier image.
            Assert.Equal(0, _viewer.PageCount);
        }
    }
}
