// Stand-in for GdPicture.NET 14 (namespace GdPicture14): only the members the PDF control calls.
// PDF pages are cloned and saved with PDFsharp, PDF pages are drawn with Docnet.Core (PDFium), TIFF
// pages are read with System.Drawing and multi-page TIFFs written with LibTiff.NET, and 1D barcodes
// are read with ZXing.Net. Images are handed around by number, as the callers do.
// RegisterKEY accepts any key and makes none; nothing here asks for one.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BitMiracle.LibTiff.Classic;
using Docnet.Core;
using Docnet.Core.Models;
using PdfSharp.Pdf.IO;

namespace GdPicture14
{
    public enum GdPictureStatus { OK = 0, GenericError = 1, InvalidParameter = 2 }
    public enum Barcode1DReaderScanMode { BestSpeed, BestQuality }

    /// <summary>Values are the TIFF compression tag's.</summary>
    public enum TiffCompression { TiffCompressionCCITT3 = 3, TiffCompressionCCITT4 = 4 }

    public class LicenseManager
    {
        public void RegisterKEY(string key) { }
    }

    internal static class Images
    {
        private static readonly Dictionary<int, Image> _images = new Dictionary<int, Image>();
        private static int _last;

        public static int Add(Image image) { _images[++_last] = image; return _last; }
        public static Image Get(int id) { return _images[id]; }
        public static void Release(int id) { if (_images.TryGetValue(id, out var image)) { image.Dispose(); _images.Remove(id); } }

        /// <summary>Draws a PDF page (0-based) at the given pixels per point on white.</summary>
        public static Bitmap RenderPdfPage(byte[] pdf, int index, double scale)
        {
            using (var reader = DocLib.Instance.GetDocReader(pdf, new PageDimensions(scale)))
            using (var page = reader.GetPageReader(index))
            {
                var bytes = page.GetImage();
                var bmp = new Bitmap(page.GetPageWidth(), page.GetPageHeight(), PixelFormat.Format32bppArgb);
                var data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                for (int y = 0; y < bmp.Height; y++)
                    Marshal.Copy(bytes, y * bmp.Width * 4, data.Scan0 + y * data.Stride, bmp.Width * 4);
                bmp.UnlockBits(data);
                var page24 = new Bitmap(bmp.Width, bmp.Height, PixelFormat.Format24bppRgb);
                using (var g = Graphics.FromImage(page24)) { g.Clear(Color.White); g.DrawImage(bmp, 0, 0, bmp.Width, bmp.Height); }
                bmp.Dispose();
                return page24;
            }
        }
    }

    /// <summary>A PDF document; pages are numbered from 1.</summary>
    public class GdPicturePDF : IDisposable
    {
        private PdfSharp.Pdf.PdfDocument _doc;
        private byte[] _data;
        private int _page = 1;

        /// <summary>
        /// The loadInMemory argument is ignored here and the whole file is always read into memory,
        /// whereas in GdPicture the flag chooses whether the file's content is loaded into memory.
        /// </summary>
        public GdPictureStatus LoadFromFile(string path, bool loadInMemory)
        {
            try
            {
                _data = File.ReadAllBytes(path);
                _doc = PdfReader.Open(new MemoryStream(_data), PdfDocumentOpenMode.Import);
                return GdPictureStatus.OK;
            }
            catch (Exception)
            {
                _doc = null;
                return GdPictureStatus.GenericError;
            }
        }

        public GdPictureStatus NewPDF()
        {
            _doc = new PdfSharp.Pdf.PdfDocument();
            _data = null;
            return GdPictureStatus.OK;
        }

        public int GetPageCount() { return _doc == null ? 0 : _doc.PageCount; }

        public GdPictureStatus SelectPage(int page)
        {
            if (page < 1 || page > GetPageCount()) return GdPictureStatus.InvalidParameter;
            _page = page;
            return GdPictureStatus.OK;
        }

        public GdPictureStatus ClonePage(GdPicturePDF source, int page)
        {
            _doc.AddPage(source._doc.Pages[page - 1]);
            return GdPictureStatus.OK;
        }

        public GdPictureStatus SaveToFile(string path)
        {
            _doc.Save(path);
            return GdPictureStatus.OK;
        }

        /// <summary>Draws the selected page into a new image; returns its number.</summary>
        public int RenderPageToGdPictureImage(int dpi, bool renderFormFields, int options)
        {
            // The renderFormFields and options arguments are ignored here, unlike GdPicture, where
            // renderFormFields decides whether form fields are drawn; the page is drawn from the
            // bytes that LoadFromFile read.
            return Images.Add(Images.RenderPdfPage(_data, _page - 1, dpi / 72.0));
        }

        public GdPictureStatus CloseDocument()
        {
            _doc = null;
            _data = null;
            return GdPictureStatus.OK;
        }

        public void Dispose() { CloseDocument(); }
    }

    /// <summary>Image work on numbered images; TIFF pages are numbered from 1.</summary>
    public class GdPictureImaging
    {
        private class MultiPageFile { public string Path; public TiffCompression Compression; public List<Bitmap> Pages = new List<Bitmap>(); }

        private readonly Dictionary<int, string> _files = new Dictionary<int, string>();
        private readonly Dictionary<int, MultiPageFile> _multiPage = new Dictionary<int, MultiPageFile>();
        private string[] _barcodes = new string[0];
        private GdPictureStatus _stat = GdPictureStatus.OK;

        /// <summary>
        /// Only Barcode1DReaderDoScan updates this status, so it stays OK after every other call,
        /// whereas GdPicture's GetStat gives the status of the last call made.
        /// </summary>
        public GdPictureStatus GetStat() { return _stat; }

        public int CreateGdPictureImageFromFile(string path)
        {
            int id = Images.Add(Image.FromFile(path));
            _files[id] = path;
            return id;
        }

        /// <summary>A copy of the selected page only.</summary>
        public int CreateClonedGdPictureImage(int image) { return Images.Add(new Bitmap(Images.Get(image))); }

        public GdPictureStatus ReleaseGdPictureImage(int image)
        {
            Images.Release(image);
            return GdPictureStatus.OK;
        }

        public int TiffGetPageCount(int image) { return Images.Get(image).GetFrameCount(FrameDimension.Page); }
        public bool TiffIsMultiPage(int image) { return TiffGetPageCount(image) > 1; }

        public GdPictureStatus TiffSelectPage(int image, int page)
        {
            Images.Get(image).SelectActiveFrame(FrameDimension.Page, page - 1);
            return GdPictureStatus.OK;
        }

        public TiffCompression GetTiffCompression(int image)
        {
            // The compression is read again from the file the image was loaded from, so only
            // images made by CreateGdPictureImageFromFile have one here and any other image number
            // throws, whereas GdPicture reads it from the image itself.
            using (var tiff = Tiff.Open(_files[image], "r"))
                return (TiffCompression)tiff.GetField(TiffTag.COMPRESSION)[0].ToInt();
        }

        /// <summary>Starts a multi-page file with the image's selected page; it is written when closed.</summary>
        public GdPictureStatus TiffSaveAsMultiPageFile(int image, string path, TiffCompression compression)
        {
            var file = new MultiPageFile { Path = path, Compression = compression };
            file.Pages.Add(new Bitmap(Images.Get(image)));
            _multiPage[image] = file;
            return GdPictureStatus.OK;
        }

        public GdPictureStatus TiffAddToMultiPageFile(int multiPageImage, int image)
        {
            _multiPage[multiPageImage].Pages.Add(new Bitmap(Images.Get(image)));
            return GdPictureStatus.OK;
        }

        public GdPictureStatus TiffCloseMultiPageFile(int multiPageImage)
        {
            if (!_multiPage.TryGetValue(multiPageImage, out var file)) return GdPictureStatus.InvalidParameter;
            _multiPage.Remove(multiPageImage);
            bool bilevel = file.Compression == TiffCompression.TiffCompressionCCITT3 || file.Compression == TiffCompression.TiffCompressionCCITT4;
            using (var tiff = Tiff.Open(file.Path, "w"))
                foreach (var page in file.Pages)
                {
                    tiff.SetField(TiffTag.IMAGEWIDTH, page.Width);
                    tiff.SetField(TiffTag.IMAGELENGTH, page.Height);
                    tiff.SetField(TiffTag.SAMPLESPERPIXEL, bilevel ? 1 : 3);
                    tiff.SetField(TiffTag.BITSPERSAMPLE, bilevel ? 1 : 8);
                    tiff.SetField(TiffTag.PHOTOMETRIC, bilevel ? Photometric.MINISWHITE : Photometric.RGB);
                    tiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tiff.SetField(TiffTag.COMPRESSION, (Compression)file.Compression);
                    tiff.SetField(TiffTag.ROWSPERSTRIP, page.Height);
                    tiff.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                    var row = new byte[bilevel ? (page.Width + 7) / 8 : page.Width * 3];
                    for (int y = 0; y < page.Height; y++)
                    {
                        Array.Clear(row, 0, row.Length);
                        for (int x = 0; x < page.Width; x++)
                        {
                            var pixel = page.GetPixel(x, y);
                            if (!bilevel) { row[x * 3] = pixel.R; row[x * 3 + 1] = pixel.G; row[x * 3 + 2] = pixel.B; }
                            else if (pixel.GetBrightness() < 0.5f) row[x / 8] |= (byte)(0x80 >> (x % 8));
                        }
                        tiff.WriteScanline(row, y);
                    }
                    tiff.WriteDirectory();
                    page.Dispose();
                }
            return GdPictureStatus.OK;
        }

        public GdPictureStatus Barcode1DReaderDoScan(int image, Barcode1DReaderScanMode mode)
        {
            try
            {
                var reader = new ZXing.BarcodeReader { AutoRotate = true };
                reader.Options.PossibleFormats = new[] { ZXing.BarcodeFormat.All_1D };
                // ZXing's quick pass reads only rows near the middle of the image, so both modes scan the whole page.
                reader.Options.TryHarder = true;
                using (var bitmap = new Bitmap(Images.Get(image)))
                    _barcodes = (reader.DecodeMultiple(bitmap) ?? new ZXing.Result[0]).Select(r => r.Text).ToArray();
                _stat = GdPictureStatus.OK;
            }
            catch (Exception)
            {
                _barcodes = new string[0];
                _stat = GdPictureStatus.GenericError;
            }
            return _stat;
        }

        public int Barcode1DReaderGetBarcodeCount() { return _barcodes.Length; }
        public string Barcode1DReaderGetBarcodeValue(int index) { return _barcodes[index - 1]; }
    }

    public enum DisplayQuality { DisplayQualityAutomatic }
    public enum ViewerDocumentAlignment { DocumentAlignmentMiddleCenter }
    public enum ViewerDocumentPosition { DocumentPositionMiddleCenter }
    public enum MouseButton { MouseButtonLeft }
    public enum ViewerMouseMode { MouseModePan }
    public enum ViewerMouseWheelMode { MouseWheelModeZoom }
    public enum PageDisplayMode { SinglePageView }
    public enum ViewerZoomMode { ZoomMode100 }

    /// <summary>Shows one page of a PDF at Zoom (1 = 100 %), centred and scrollable.</summary>
    public class GdViewer : Panel
    {
        private byte[] _data;
        private Bitmap _page;

        public GdViewer() { AutoScroll = true; DoubleBuffered = true; }

        public GdPictureStatus DisplayFromFile(string path)
        {
            try
            {
                // This only keeps the bytes and checks that the document has a page; nothing is
                // drawn until DisplayFirstPage is called, whereas GdPicture's viewer shows the
                // document as soon as DisplayFromFile succeeds.
                _data = File.ReadAllBytes(path);
                using (var reader = DocLib.Instance.GetDocReader(_data, new PageDimensions(1.0)))
                    return reader.GetPageCount() > 0 ? GdPictureStatus.OK : GdPictureStatus.GenericError;
            }
            catch (Exception)
            {
                _data = null;
                return GdPictureStatus.GenericError;
            }
        }

        public GdPictureStatus DisplayFirstPage()
        {
            if (_data == null) return GdPictureStatus.GenericError;
            _page?.Dispose();
            _page = Images.RenderPdfPage(_data, 0, Zoom * 96 / 72);
            AutoScrollMinSize = _page.Size;
            Invalidate();
            return GdPictureStatus.OK;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (_page == null) return;
            int x = Math.Max(0, (ClientSize.Width - _page.Width) / 2), y = Math.Max(0, (ClientSize.Height - _page.Height) / 2);
            e.Graphics.DrawImage(_page, x + AutoScrollPosition.X, y + AutoScrollPosition.Y, _page.Width, _page.Height);
        }

        public bool ScrollBars { get { return AutoScroll; } set { AutoScroll = value; } }
        /// <summary>
        /// Setting Zoom here neither redraws nor rescales anything and takes effect only at the
        /// next DisplayFirstPage, unlike GdPicture's viewer, which redraws the page when Zoom
        /// changes.
        /// </summary>
        public double Zoom { get; set; } = 1;
        /// <summary>
        /// This setting and all those below it are only stored and change nothing the panel does,
        /// while GdPicture's viewer acts on them.
        /// </summary>
        public bool AllowDropFile { get; set; }
        public bool AnimateGIF { get; set; }
        public bool AnnotationDropShadow { get; set; }
        public Color AnnotationResizeRotateHandlesColor { get; set; }
        public float AnnotationResizeRotateHandlesScale { get; set; }
        public bool ContinuousViewMode { get; set; }
        public DisplayQuality DisplayQuality { get; set; }
        public bool DisplayQualityAuto { get; set; }
        public ViewerDocumentAlignment DocumentAlignment { get; set; }
        public ViewerDocumentPosition DocumentPosition { get; set; }
        public bool EnableDeferredPainting { get; set; }
        public bool EnabledProgressBar { get; set; }
        public bool EnableICM { get; set; }
        public bool EnableMenu { get; set; }
        public bool EnableMouseWheel { get; set; }
        public bool EnableTextSelection { get; set; }
        public bool ForceScrollBars { get; set; }
        public bool ForceTemporaryMode { get; set; }
        public float Gamma { get; set; }
        public bool HQAnnotationRendering { get; set; }
        public bool IgnoreDocumentResolution { get; set; }
        public bool KeepDocumentPosition { get; set; }
        public bool LockViewer { get; set; }
        public int MagnifierHeight { get; set; }
        public int MagnifierWidth { get; set; }
        public float MagnifierZoomX { get; set; }
        public float MagnifierZoomY { get; set; }
        public MouseButton MouseButtonForMouseMode { get; set; }
        public ViewerMouseMode MouseMode { get; set; }
        public ViewerMouseWheelMode MouseWheelMode { get; set; }
        public PageDisplayMode PageDisplayMode { get; set; }
        public bool PdfDisplayFormField { get; set; }
        public bool PdfEnableFileLinks { get; set; }
        public bool PdfEnableLinks { get; set; }
        public bool PdfIncreaseTextContrast { get; set; }
        public bool PdfShowDialogForPassword { get; set; }
        public bool PdfShowOpenFileDialogForDecryption { get; set; }
        public bool PdfVerifyDigitalCertificates { get; set; }
        public Color RectBorderColor { get; set; }
        public int RectBorderSize { get; set; }
        public bool RectIsEditable { get; set; }
        public bool RegionsAreEditable { get; set; }
        public bool RenderGdPictureAnnots { get; set; }
        public short ScrollLargeChange { get; set; }
        public short ScrollSmallChange { get; set; }
        public bool SilentMode { get; set; }
        public RotateFlipType ViewRotation { get; set; }
        public bool ZoomCenterAtMousePosition { get; set; }
        public ViewerZoomMode ZoomMode { get; set; }
        public int ZoomStep { get; set; }
    }
}
