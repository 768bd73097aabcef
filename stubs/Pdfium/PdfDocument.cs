// Stand-in for the Pdfium.Net SDK's document model (Patagames.Pdf, .Net, .Enums): only the members the
// document viewer calls. A loaded PDF is read and its pages rendered by Docnet.Core (PDFium); a new
// document holds its pages and image objects in memory and draws them with System.Drawing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using Docnet.Core;
using Docnet.Core.Models;
using Patagames.Pdf.Enums;
using Patagames.Pdf.Net;

namespace Patagames.Pdf.Enums
{
    public enum PageRotate { Normal, Rotate90, Rotate180, Rotate270 }
    public enum FindFlags { None }
    public enum BlendTypes { FXDIB_BLEND_NORMAL, FXDIB_BLEND_MULTIPLY }
    [Flags]
    public enum RenderFlags { None = 0, FPDF_ANNOT = 1, FPDF_LCD_TEXT = 2, FPDF_NO_CATCH = 4, FPDF_PRINTING = 8 }
}

namespace Patagames.Pdf
{
    /// <summary>Maps the unit square onto the page: (A, D) is the size, (E, F) the lower left corner.</summary>
    public struct FS_MATRIX
    {
        public float A, B, C, D, E, F;
        public FS_MATRIX(float a, float b, float c, float d, float e, float f) { A = a; B = b; C = c; D = d; E = e; F = f; }
    }

    /// <summary>A bitmap to draw on through its Image.</summary>
    public class PdfBitmap : IDisposable
    {
        public PdfBitmap(int width, int height, bool useAlpha, bool unused)
        {
            Image = new Bitmap(width, height, useAlpha ? PixelFormat.Format32bppArgb : PixelFormat.Format32bppRgb);
        }

        public Bitmap Image { get; private set; }
        public void Dispose() { Image.Dispose(); }
    }
}

namespace Patagames.Pdf.Net
{
    public class PdfDocument : IDisposable
    {
        internal byte[] Data;

        private PdfDocument() { Pages = new PdfPageCollection(this); }

        public PdfPageCollection Pages { get; private set; }

        public static PdfDocument CreateNew() { return new PdfDocument(); }

        public static PdfDocument Load(string path, object forms, string password)
        {
            var doc = new PdfDocument { Data = File.ReadAllBytes(path) };
            using (var reader = DocLib.Instance.GetDocReader(doc.Data, password, new PageDimensions(1.0)))
            {
                for (int i = 0; i < reader.GetPageCount(); i++)
                    using (var page = reader.GetPageReader(i))
                        doc.Pages.Add(new PdfPage(doc, i, page.GetPageWidth(), page.GetPageHeight()));
            }
            return doc;
        }

        public void Dispose() { }
    }

    public class PdfPageCollection : List<PdfPage>
    {
        private readonly PdfDocument _doc;
        internal PdfPageCollection(PdfDocument doc) { _doc = doc; }

        /// <summary>Adds an empty page of the given size in points.</summary>
        public PdfPage InsertPageAt(int index, double width, double height)
        {
            var page = new PdfPage(_doc, -1, width, height);
            Insert(index, page);
            return page;
        }
    }

    public class PdfPage
    {
        private readonly int _sourceIndex;

        internal PdfPage(PdfDocument doc, int sourceIndex, double width, double height)
        {
            Document = doc;
            _sourceIndex = sourceIndex;
            Width = (float)width;
            Height = (float)height;
            PageObjects = new List<PdfImageObject>();
        }

        public PdfDocument Document { get; private set; }
        public float Width { get; private set; }
        public float Height { get; private set; }
        public PageRotate Rotation { get; set; }
        public List<PdfImageObject> PageObjects { get; private set; }

        /// <summary>The page objects are drawn as they stand, so there is no content stream to write.</summary>
        public void GenerateContent() { }

        /// <summary>Draws the page, unrotated, at the given number of pixels per point on white.</summary>
        public Bitmap Render(double scale)
        {
            int w = Math.Max(1, (int)(Width * scale)), h = Math.Max(1, (int)(Height * scale));
            var bmp = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                if (_sourceIndex >= 0)
                    using (var rendered = RenderSource(scale))
                        g.DrawImage(rendered, 0, 0, w, h);
                foreach (var obj in PageObjects)
                {
                    var m = obj.Matrix;
                    g.DrawImage(obj.Bitmap.Image, (float)(m.E * scale), (float)((Height - m.F - m.D) * scale), (float)(m.A * scale), (float)(m.D * scale));
                }
            }
            return bmp;
        }

        private Bitmap RenderSource(double scale)
        {
            using (var reader = DocLib.Instance.GetDocReader(Document.Data, new PageDimensions(scale)))
            using (var page = reader.GetPageReader(_sourceIndex))
            {
                var bytes = page.GetImage();
                var bmp = new Bitmap(page.GetPageWidth(), page.GetPageHeight(), PixelFormat.Format32bppArgb);
                var data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                for (int y = 0; y < bmp.Height; y++)
                    Marshal.Copy(bytes, y * bmp.Width * 4, data.Scan0 + y * data.Stride, bmp.Width * 4);
                bmp.UnlockBits(data);
                return bmp;
            }
        }
    }

    public class PdfImageObject
    {
        internal PdfBitmap Bitmap;

        public FS_MATRIX Matrix { get; set; }

        public static PdfImageObject Create(PdfDocument document, PdfBitmap bitmap, float x, float y)
        {
            return new PdfImageObject { Bitmap = bitmap, Matrix = new FS_MATRIX(1, 0, 0, 1, x, y) };
        }
    }
}
