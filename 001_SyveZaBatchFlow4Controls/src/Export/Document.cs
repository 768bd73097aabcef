/*
 * Builds a PDF one block at a time, stacking bold headers and styled tables down A4 pages, then
 * writes it to a stream. A running vertical Offset on the current Page marks where the next block
 * goes. Both Append overloads first call Ensure, which starts a fresh page when the block would
 * not fit. The table overload then takes over whatever page the paginated table ended on. Every
 * public call except Dispose throws once the object is disposed.
 */
using System;
using System.Drawing;
using System.IO;
using Spire.Pdf;
using Spire.Pdf.Graphics;
using Spire.Pdf.Tables;

namespace SyveZa.BatchFlow4.Controls.DocumentUtils
{
    sealed class Document : IDisposable
    {
        /// <summary>
        /// Null until the first Append, when Ensure adds the first page; after that, the page the
        /// next block is drawn on.
        /// </summary>
        PdfPageBase Page;
        readonly PdfPen Pen;
        /// <summary>
        /// Stays false with the parameterless constructor, so those pages come out landscape.
        /// </summary>
        readonly bool _Portrait;
        readonly PdfUnitConvertor Convertor = new PdfUnitConvertor();
        readonly PdfDocument _document = new PdfDocument();
        bool Disposed = false;
        readonly PdfTrueTypeFont Large = new PdfTrueTypeFont(new Font(FontFamily.GenericSansSerif, 12.0f, FontStyle.Bold), true);
        readonly PdfTextLayout Layout = new PdfTextLayout();
        /// <summary>
        /// Vertical position in points on Page where the next block starts; reset to 0 whenever
        /// Ensure adds a page.
        /// </summary>
        float Offset = 0.0f;
        readonly PdfTrueTypeFont Small = new PdfTrueTypeFont(new Font(FontFamily.GenericSansSerif, 9.0f), true);
        /// <summary>
        /// Sets only the pen, leaving compression, the layout settings and Portrait at their
        /// defaults.
        /// </summary>
        public Document()
        {
            // Gray 1-pixel pen shared by the table border, its cells and its header row.
            Pen = new PdfPen(new PdfRGBColor(170, 170, 170), Convertor.ConvertFromPixels(1.0f, PdfGraphicsUnit.Point));
        }
        public Document(bool Portrait)
        {
            Pen = new PdfPen(new PdfRGBColor(170, 170, 170), Convertor.ConvertFromPixels(1.0f, PdfGraphicsUnit.Point));
            _Portrait = Portrait;
            _document.CompressionLevel = PdfCompressionLevel.Best;
            // FitElement with Paginate lets a table that runs past the page bottom continue on new
            // pages instead of being cut off.
            Layout.Break = PdfLayoutBreakType.FitElement;
            Layout.Layout = PdfLayoutType.Paginate;
        }
        public bool Portrait
        {
            get
            {
                return _Portrait;
            }
        }
        public void Append(string Header)
        {
            if (Header == null)
            {
                throw new ArgumentNullException("Header", "B40E198CDD14C24B966B692CC7C37E2B");
            }
            if (Disposed)
            {
                throw new ObjectDisposedException("Document", "D1261DFA3C667A4096D1F4761C1495FC");
            }
            // Header height plus a 0.5 cm gap, about 14.2 points (0.5 / 2.54 × 72), so the next
            // block starts below the header.
            float Height = Large.MeasureString(Header).Height + Convertor.ConvertUnits(0.5f, PdfGraphicsUnit.Centimeter, PdfGraphicsUnit.Point);
            Ensure(Offset + Height);
            // Drawn with a small left indent of 0.1 cm, about 2.8 points.
            Page.Canvas.DrawString(Header, Large, PdfBrushes.Black, Convertor.ConvertUnits(0.1f, PdfGraphicsUnit.Centimeter, PdfGraphicsUnit.Point), Offset);
            Offset += Height;
        }
        public void Append(PdfTable Table)
        {
            if (Table == null)
            {
                throw new ArgumentNullException("Table", "EC97692D103D1D48A87337B598A0BE41");
            }
            if (Disposed)
            {
                throw new ObjectDisposedException("Document", "B8B991EFD30DEC4EA8C1BB7264584298");
            }
            // Reserves 1.5 cm, about 42.5 points, so a table never starts in less room than that
            // at a page bottom; a longer table still paginates.
            Ensure(Offset + Convertor.ConvertUnits(1.5f, PdfGraphicsUnit.Centimeter, PdfGraphicsUnit.Point));
            Table.Style.BorderPen = Pen;
            Table.Style.CellPadding = 3.0f;
            Table.Style.DefaultStyle.BorderPen = Pen;
            Table.Style.DefaultStyle.Font = Small;
            Table.Style.HeaderRowCount = 1;
            Table.Style.HeaderSource = PdfHeaderSource.Rows;
            Table.Style.HeaderStyle.BackgroundBrush = new PdfSolidBrush(new PdfRGBColor(238, 238, 238));
            Table.Style.HeaderStyle.BorderPen = Pen;
            Table.Style.HeaderStyle.Font = Small;
            Table.Style.ShowHeader = true;
            // The result's Page is the last page the table reached and Bounds.Bottom is its end
            // there, so both are carried into the next Append.
            PdfLayoutResult Result = Table.Draw(Page, new PointF(0.0f, Offset), Layout);
            Offset = Result.Bounds.Bottom + Convertor.ConvertUnits(0.5f, PdfGraphicsUnit.Centimeter, PdfGraphicsUnit.Point);
            Page = Result.Page;
        }
        public void Dispose()
        {
            if (Disposed)
            {
                return;
            }
            Disposed = true;
            _document.Dispose();
        }
        void Ensure(float Required)
        {
            if (Required < 0.0f)
            {
                throw new ArgumentOutOfRangeException("Required", Required, "8D4F8532EE30D54FB02C154F2006CC4E");
            }
            // A block that needs the full client height or more still gets a new page and is drawn
            // from its top.
            if ((Page == null) || (Required >= Page.Canvas.ClientSize.Height))
            {
                Offset = 0.0f;
                // 1 cm margins on every side; orientation follows Portrait.
                Page = _document.Pages.Add(PdfPageSize.A4, new PdfMargins(Convertor.ConvertUnits(1.0f, PdfGraphicsUnit.Centimeter, PdfGraphicsUnit.Point)), PdfPageRotateAngle.RotateAngle0, (Portrait) ? PdfPageOrientation.Portrait : PdfPageOrientation.Landscape);
            }
        }
        public void Save(Stream Stream)
        {
            if (Stream == null)
            {
                throw new ArgumentNullException("Stream", "A89CBC601FA2F041ABDD61A8D146BDCE");
            }
            if (Disposed)
            {
                throw new ObjectDisposedException("Document", "8E06F5A968F99E47B0EA054014AD9993");
            }
            _document.SaveToStream(Stream, FileFormat.PDF);
        }
    }
}
