/*
 * Builds PDFs with the Document wrapper and with frmExport's private GeneratePDF, then reads the
 * saved bytes back with PdfPig to check page count, orientation, word order and images. Write
 * appends headings and tables in argument order, saves them to a memory stream and reopens the
 * bytes.
 */
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Linq;
using Spire.Pdf.Tables;
using SyveZa.BatchFlow4.Controls.DocumentUtils;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    public class ExportTests
    {
        /// <summary>
        /// Row 0 is the header "Name"/"Value" and rows 1..rows hold the data, so Table(2) has three
        /// rows.
        /// </summary>
        static PdfTable Table(int rows)
        {
            var data = new string[rows + 1, 2];
            data[0, 0] = "Name";
            data[0, 1] = "Value";
            for (int i = 1; i <= rows; i++)
            {
                data[i, 0] = "Field " + i;
                data[i, 1] = "Value " + i;
            }
            return new PdfTable { DataSource = data };
        }

        /// <summary>
        /// Each part must be a string heading or a PdfTable; any other type throws on the cast.
        /// </summary>
        static UglyToad.PdfPig.PdfDocument Write(bool portrait, params object[] parts)
        {
            var ms = new MemoryStream();
            using (var document = new Document(portrait))
            {
                foreach (object part in parts)
                {
                    if (part is string heading)
                        document.Append(heading);
                    else
                        document.Append((PdfTable)part);
                }
                // The document is saved before it is disposed, and the stream is read afterwards
                // with ToArray, which still works on a closed MemoryStream.
                document.Save(ms);
            }
            return UglyToad.PdfPig.PdfDocument.Open(ms.ToArray());
        }

        [Fact]
        public void DetailsPageHoldsHeadingsAndTablesInOrder()
        {
            using (var pdf = Write(true, "FIELDS", Table(2), "NOTES", Table(1)))
            {
                var page = Assert.Single(pdf.GetPages());
                // Passing portrait = true gives a page taller than it is wide.
                Assert.True(page.Width < page.Height);
                string text = string.Join(" ", page.GetWords().Select(w => w.Text));
                // PdfPig splits "Field 1" into two words, so the joined text has spaces inside
                // each cell as well as between cells.
                Assert.Equal("FIELDS Name Value Field 1 Value 1 Field 2 Value 2 NOTES Name Value Field 1 Value 1", text);
            }
        }

        [Fact]
        public void ImageDocumentBecomesAPageTurnedToItsShape()
        {
            // A static non-public method is invoked with a null target.
            MethodInfo generate = typeof(SyveZa.BatchFlow4.Controls.Export.frmExport).GetMethod("GeneratePDF", BindingFlags.NonPublic | BindingFlags.Static);
            // A wide size and a tall size check both page orientations.
            foreach (var size in new[] { new Size(300, 100), new Size(100, 300) })
            {
                var ms = new MemoryStream();
                using (var image = new Bitmap(size.Width, size.Height))
                using (var pdf = (Spire.Pdf.PdfDocument)generate.Invoke(null, new object[] { image }))
                    pdf.SaveToStream(ms);
                using (var read = UglyToad.PdfPig.PdfDocument.Open(ms.ToArray()))
                {
                    var page = Assert.Single(read.GetPages());
                    // The page turns to match the image: landscape for the 300×100 image and
                    // portrait for the 100×300 one.
                    Assert.Equal(size.Width > size.Height, page.Width > page.Height);
                    Assert.Single(page.GetImages());
                }
            }
        }

        [Fact]
        public void LongTableGoesOnToNewLandscapePagesWithItsHeader()
        {
            // portrait = false gives landscape pages, and 120 data rows cannot fit on a single
            // page.
            using (var pdf = Write(false, "HISTORY", Table(120)))
            {
                var pages = pdf.GetPages().ToList();
                Assert.True(pages.Count > 1);
                Assert.All(pages, p => Assert.True(p.Width > p.Height));
                // The heading appears only on the first page, so it is filtered out before
                // checking that each page starts with the repeated header row.
                Assert.All(pages, p => Assert.StartsWith("Name Value Field", string.Join(" ", p.GetWords().Select(w => w.Text).Where(w => w != "HISTORY"))));
                // The last word in the document is the final cell, "Value 120".
                Assert.Equal("120", pages.Last().GetWords().Last().Text);
            }
        }
    }
}
