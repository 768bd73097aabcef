// Stand-in for the Pdfium.Net SDK's WinForms viewer, print document and toolbars
// (Patagames.Pdf.Net.Controls.WinForms): only the members the document viewer calls. PdfViewer lays the
// pages out one under the other and paints them as PdfPage.Render draws them; it has no text
// selection, so SelectedText stays empty. The toolbars are plain ToolStrips holding their buttons,
// which act on nothing; the print document only keeps its settings.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Patagames.Pdf.Enums;

namespace Patagames.Pdf.Net.Controls.WinForms
{
    /// <summary>
    /// Settings such as PageBackColor, RenderFlags, ShowLoadingIcon and MouseMode are only stored
    /// and change nothing here, unlike the SDK viewer, where they shape how pages are drawn and how
    /// the mouse acts; for example, pages are always painted on white.
    /// </summary>
    public enum MouseModes { Default, None, SelectTextTool, PanTool }
    public enum SizeModes { FitToSize, FitToWidth, FitToHeight, Zoom }
    public enum ViewModes { Vertical }
    public enum PrintSizeMode { Fit }

    public class PdfViewer : Panel
    {
        private PdfDocument _document;
        private int _currentIndex = -1;
        private SizeModes _sizeMode;
        private float _zoom = 1;
        private readonly List<Rectangle> _pageRects = new List<Rectangle>();
        private readonly Dictionary<PdfPage, Bitmap> _rendered = new Dictionary<PdfPage, Bitmap>();

        public event EventHandler CurrentPageChanged;

        public PdfViewer()
        {
            AutoScroll = true;
            DoubleBuffered = true;
            SetStyle(ControlStyles.Selectable, true);
        }

        public PdfDocument Document
        {
            get { return _document; }
            set
            {
                _document = value;
                ClearRendered();
                _currentIndex = -1;
                CurrentIndex = value != null && value.Pages.Count > 0 ? 0 : -1;
                UpdateLayout();
            }
        }

        /// <summary>0-based index of the current page; -1 without pages. Out of range values are ignored.</summary>
        public int CurrentIndex
        {
            get { return _currentIndex; }
            set
            {
                if (value < -1 || value >= (_document == null ? 0 : _document.Pages.Count) || value == _currentIndex) return;
                _currentIndex = value;
                CurrentPageChanged?.Invoke(this, EventArgs.Empty);
                Invalidate();
            }
        }

        public PdfPage CurrentPage { get { return _currentIndex < 0 ? null : _document.Pages[_currentIndex]; } }

        /// <summary>
        /// Always empty in this stub, unlike the SDK viewer, which returns the text picked with the
        /// text selection tool.
        /// </summary>
        public string SelectedText { get { return ""; } }

        public MouseModes MouseMode { get; set; }
        public ViewModes ViewMode { get; set; }
        public SizeModes SizeMode { get { return _sizeMode; } set { _sizeMode = value; UpdateLayout(); } }
        public float Zoom { get { return _zoom; } set { _zoom = value; UpdateLayout(); } }
        public Padding PageMargin { get; set; } = new Padding(10);

        public Color CurrentPageHighlightColor { get; set; }
        public Color FormHighlightColor { get; set; }
        public BlendTypes FormsBlendMode { get; set; }
        public string LoadingIconText { get; set; }
        public int OptimizedLoadThreshold { get; set; }
        public ContentAlignment PageAlign { get; set; }
        public bool PageAutoDispose { get; set; }
        public Color PageBackColor { get; set; } = Color.White;
        public Color PageBorderColor { get; set; } = Color.Black;
        public Color PageSeparatorColor { get; set; }
        public RenderFlags RenderFlags { get; set; }
        public bool ShowCurrentPageHighlight { get; set; }
        public bool ShowLoadingIcon { get; set; }
        public bool ShowPageSeparator { get; set; }
        public Color TextSelectColor { get; set; }
        public int TilesCount { get; set; }
        public bool UseProgressiveRender { get; set; }

        public void ScrollToPage(int index)
        {
            if (index < 0 || index >= _pageRects.Count) return;
            AutoScrollPosition = new Point(-AutoScrollPosition.X, _pageRects[index].Top - PageMargin.Top);
        }

        public void RotatePage(int index, PageRotate rotation)
        {
            var page = _document.Pages[index];
            page.Rotation = rotation;
            if (_rendered.TryGetValue(page, out var bmp)) { bmp.Dispose(); _rendered.Remove(page); }
            UpdateLayout();
        }

        private SizeF PageSize(PdfPage page)
        {
            bool turned = page.Rotation == PageRotate.Rotate90 || page.Rotation == PageRotate.Rotate270;
            return turned ? new SizeF(page.Height, page.Width) : new SizeF(page.Width, page.Height);
        }

        private float Scale(SizeF size)
        {
            float width = (ClientSize.Width - PageMargin.Horizontal - SystemInformation.VerticalScrollBarWidth) / size.Width;
            float height = (ClientSize.Height - PageMargin.Vertical) / size.Height;
            switch (_sizeMode)
            {
                case SizeModes.FitToWidth: return width;
                case SizeModes.FitToHeight: return height;
                case SizeModes.FitToSize: return Math.Min(width, height);
                default: return _zoom * 96f / 72f;
            }
        }

        private void UpdateLayout()
        {
            _pageRects.Clear();
            int top = 0, widest = 0;
            if (_document != null)
                foreach (var page in _document.Pages)
                {
                    var size = PageSize(page);
                    float scale = Math.Max(0.05f, Scale(size));
                    int width = (int)(size.Width * scale), left = Math.Max(PageMargin.Left, (ClientSize.Width - width) / 2);
                    var rect = new Rectangle(left, top + PageMargin.Top, width, (int)(size.Height * scale));
                    _pageRects.Add(rect);
                    top = rect.Bottom + PageMargin.Bottom;
                    widest = Math.Max(widest, rect.Right + PageMargin.Right);
                }
            AutoScrollMinSize = new Size(widest, top);
            Invalidate();
        }

        private void ClearRendered()
        {
            foreach (var bmp in _rendered.Values) bmp.Dispose();
            _rendered.Clear();
        }

        private Bitmap Rendered(PdfPage page, Size size)
        {
            if (_rendered.TryGetValue(page, out var bmp) && bmp.Size == size) return bmp;
            bmp?.Dispose();
            bool turned = page.Rotation == PageRotate.Rotate90 || page.Rotation == PageRotate.Rotate270;
            bmp = page.Render((turned ? size.Height : size.Width) / (double)page.Width);
            if (page.Rotation == PageRotate.Rotate90) bmp.RotateFlip(RotateFlipType.Rotate90FlipNone);
            if (page.Rotation == PageRotate.Rotate180) bmp.RotateFlip(RotateFlipType.Rotate180FlipNone);
            if (page.Rotation == PageRotate.Rotate270) bmp.RotateFlip(RotateFlipType.Rotate270FlipNone);
            return _rendered[page] = bmp;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);
            var view = new Rectangle(-AutoScrollPosition.X, -AutoScrollPosition.Y, ClientSize.Width, ClientSize.Height);
            for (int i = 0; i < _pageRects.Count; i++)
            {
                var rect = _pageRects[i];
                if (!rect.IntersectsWith(view)) continue;
                e.Graphics.DrawImage(Rendered(_document.Pages[i], rect.Size), rect);
                using (var pen = new Pen(PageBorderColor)) e.Graphics.DrawRectangle(pen, rect);
            }
        }

        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); UpdateCurrentIndex(); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); UpdateCurrentIndex(); }
        protected override void OnMouseDown(MouseEventArgs e) { Focus(); base.OnMouseDown(e); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); UpdateLayout(); }

        /// <summary>The current page is the one at the middle of the view.</summary>
        private void UpdateCurrentIndex()
        {
            int middle = -AutoScrollPosition.Y + ClientSize.Height / 2;
            for (int i = 0; i < _pageRects.Count; i++)
                if (_pageRects[i].Bottom + PageMargin.Bottom >= middle) { CurrentIndex = i; return; }
        }
    }

    /// <summary>
    /// Only holds these settings and cannot be printed, unlike the SDK's print document, which
    /// prints the document's pages.
    /// </summary>
    public class PdfPrintDocument
    {
        public bool AutoCenter { get; set; }
        public bool AutoRotate { get; set; }
        public PdfDocument Document { get; set; }
        public PrintSizeMode PrintSizeMode { get; set; }
        public RenderFlags RenderFlags { get; set; }
        public int Scale { get; set; }
    }
}

namespace Patagames.Pdf.Net.Controls.WinForms.ToolBars
{
    /// <summary>
    /// Buttons are added by their text with no handlers, and setting PdfViewer links nothing,
    /// unlike the SDK toolbars, whose buttons drive the viewer assigned to them.
    /// </summary>
    public class PdfToolStrip : ToolStrip
    {
        public PdfToolStrip(params string[] buttons)
        {
            foreach (var text in buttons) Items.Add(new ToolStripButton(text));
        }

        public PdfViewer PdfViewer { get; set; }
    }

    public class PdfToolStripMain : PdfToolStrip { public PdfToolStripMain() : base("Open", "Print") { } }
    public class PdfToolStripSizes : PdfToolStrip { public PdfToolStripSizes() : base("Actual size", "Fit size", "Fit width", "Fit height") { } }
    public class PdfToolStripPages : PdfToolStrip { public PdfToolStripPages() : base("First", "Previous", "Next", "Last") { } }

    public class PdfToolStripSearch : PdfToolStrip
    {
        public Color ActiveRecordColor { get; set; }
        public int CurrentRecord { get; set; }
        public Color HighlightColor { get; set; }
        public FindFlags SearchFlags { get; set; }
        public string SearchText { get; set; }
    }
}
