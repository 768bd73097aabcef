/*
 * Wraps a PDF viewer and its toolbars in a user control that shows PDF files and image files,
 * turning images into an in-memory PDF with one page per frame. Host code sets the Show*Toolbar
 * flags, calls Initialize to hide unwanted toolbars, set view modes and restyle toolbar items, and
 * then calls ShowDocument with a file path. Page, rotation, mouse and zoom properties translate
 * between this control's enums and the viewer's, either by integer value or by moving between
 * one-based and zero-based page numbers. Viewer events are passed on to the control's own events,
 * and resizing the viewer re-runs the toolbar layout.
 */
using SyveZa.BatchFlow4.Controls.DocumentUtils;
using Patagames.Pdf;
using Patagames.Pdf.Enums;
using Patagames.Pdf.Net;
using Patagames.Pdf.Net.Controls.WinForms;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace SyveZa.Batchflow4.Controls.DocumentViewer
{



    public partial class ctrlDocumentViewer : UserControl
    {

        #region Publics 
        public delegate void CurrentPageChangedEventHandler(object sender, EventArgs e);

        /// <summary>
        /// Raised whenever the viewer's current page changes; the viewer is passed on as the
        /// sender.
        /// </summary>
        public event EventHandler CurrentPageChanged;
        /// <summary>
        /// Raised on mouse up in the viewer, with this control as the sender.
        /// </summary>
        public event MouseEventHandler MouseButtonUp;
        public event MouseEventHandler MouseButtonDown;
        public event MouseEventHandler MouseButtonClick;


        public ctrlDocumentViewer()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Gives the text currently selected in the viewer; the same text Ctrl+C copies to the
        /// clipboard.
        /// </summary>
        public string SelectedText
        {
            get
            {
                return pdfViewer1.SelectedText;
            }
        }

        /// <summary>
        /// These four flags take effect only when Initialize or ShowDocument runs, so set them
        /// before calling either one.
        /// </summary>
        public bool ShowMainToolbar { get; set; } = false;
        public bool ShowSearchToolbar { get; set; } = false;
        public bool ShowPageToolbar { get; set; } = false;
        public bool ShowSizeToolbar { get; set; } = false;

        /// <summary>
        /// The total number of pages in the document.
        /// </summary>
        public int PageCount
        {
            get
            {
                // With no document loaded the count is 0, so CurrentPage cannot be set to any
                // value above 0.
                if (pdfViewer1.Document == null)
                    return 0;
                return pdfViewer1.Document.Pages.Count;
            }
        }

        /// <summary>
        /// Gets or sets the 1 based index of the current page.
        /// </summary>
        public int CurrentPage
        {
            get
            {
                // The viewer counts pages from 0, so with no current page (index -1) this returns
                // 0.
                return pdfViewer1.CurrentIndex + 1;
            }
            set
            {
                // Numbers above PageCount are ignored; a valid number moves the current page and
                // scrolls to it, for example 3 sets index 2.
                if (value > PageCount)
                    return;

                pdfViewer1.CurrentIndex = value - 1;
                pdfViewer1.ScrollToPage(value - 1);
            }
        }

        public Rotations ViewRotation
        {
            get
            {
                // Without a document there is no current page to read, so the normal orientation
                // is reported.
                if (pdfViewer1.Document == null)
                    return Rotations.RotateNormal;
                int rot = 0;
                rot = (int)pdfViewer1.CurrentPage.Rotation;

                // The page's rotation is cast by its integer value, so Rotations must keep the
                // same order as the library's rotation values.
                return (Rotations)rot;
            }
            set
            {
                // Does nothing when there is no current page; otherwise it rotates only the
                // current page.
                if (pdfViewer1.CurrentIndex == -1 || pdfViewer1.CurrentPage == null) return;
                int rot = (int)value;

                pdfViewer1.RotatePage(pdfViewer1.CurrentIndex, (PageRotate)rot);
            }
        }

        public void Print()
        {

        }

        public MouseModes MouseMode
        {
            get
            {
                // Both directions convert by integer value, so each member here maps to the
                // library mode at the same position.
                int v = (int)pdfViewer1.MouseMode;
                return (MouseModes)v;
            }
            set
            {
                int v = (int)value;
                pdfViewer1.MouseMode = (Patagames.Pdf.Net.Controls.WinForms.MouseModes)v;
            }
        }

        public ZoomModes ZoomMode
        {
            get
            {
                // The viewer's Zoom size mode is reported as ZoomModes.Zoom; every other size mode
                // is cast by its integer value.
                if (pdfViewer1.SizeMode == SizeModes.Zoom)
                    return ZoomModes.Zoom;

                int v = (int)pdfViewer1.SizeMode;
                return (ZoomModes)v;
            }
            set
            {
                int v = (int)value;
                // FitToSize is not passed to the viewer as a size mode; it sets Zoom mode at a
                // zoom of 1 instead.
                if (value == ZoomModes.FitToSize)
                {
                    pdfViewer1.SizeMode = SizeModes.Zoom;
                    pdfViewer1.Zoom = 1;
                }
                else if (v < 4)
                    pdfViewer1.SizeMode = (Patagames.Pdf.Net.Controls.WinForms.SizeModes)v;
            }
        }
        #endregion

        public void Initialize()
        {
            // Toolbars are only ever hidden here, never shown, so a toolbar that is already hidden
            // stays hidden even if its flag is later set to true.
            if (!ShowMainToolbar)
                pdfToolStripMain1.Visible = false;
            if (!ShowSearchToolbar)
                pdfToolStripSearch1.Visible = false;
            if (!ShowPageToolbar)
                pdfToolStripPages1.Visible = false;
            if (!ShowSizeToolbar)
                pdfToolStripSizes1.Visible = false;

            // These settings replace the designer's FitToSize and Default mouse mode, so pages
            // open at the current zoom with text selection turned on.
            pdfViewer1.ViewMode = Patagames.Pdf.Net.Controls.WinForms.ViewModes.Vertical;
            pdfViewer1.SizeMode = SizeModes.Zoom;
            pdfViewer1.MouseMode = Patagames.Pdf.Net.Controls.WinForms.MouseModes.SelectTextTool;

            //Do some layout changes
            pdfToolStripMain1.AutoSize = true;

            // Items are reached by index, so this depends on the order in which the library
            // toolbars create their buttons.
            pdfToolStripMain1.Items[0].Text = "Open";
            pdfToolStripMain1.Items[0].Visible = false;
            pdfToolStripMain1.Items[0].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripMain1.Items[0].TextImageRelation = TextImageRelation.ImageBeforeText;

            pdfToolStripMain1.Items[1].Text = "Print";
            pdfToolStripMain1.Items[1].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripMain1.Items[1].TextImageRelation = TextImageRelation.ImageBeforeText;
            pdfToolStripMain1.Items[1].TextAlign = ContentAlignment.MiddleLeft;
            pdfToolStripMain1.Items[1].ImageAlign = ContentAlignment.MiddleLeft;
            pdfToolStripMain1.AllowItemReorder = false;

            pdfToolStripSizes1.AutoSize = true;
            // The first four size buttons show only their icons.
            pdfToolStripSizes1.Items[0].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripSizes1.Items[0].TextImageRelation = TextImageRelation.ImageBeforeText;
            pdfToolStripSizes1.Items[0].DisplayStyle = ToolStripItemDisplayStyle.Image;
            
            pdfToolStripSizes1.Items[1].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripSizes1.Items[1].TextImageRelation = TextImageRelation.ImageBeforeText;
            pdfToolStripSizes1.Items[1].DisplayStyle = ToolStripItemDisplayStyle.Image;
            
            pdfToolStripSizes1.Items[2].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripSizes1.Items[2].TextImageRelation = TextImageRelation.ImageBeforeText;
            pdfToolStripSizes1.Items[2].DisplayStyle = ToolStripItemDisplayStyle.Image;

            pdfToolStripSizes1.Items[3].ImageScaling = ToolStripItemImageScaling.SizeToFit;
            pdfToolStripSizes1.Items[3].TextImageRelation = TextImageRelation.ImageBeforeText;
            pdfToolStripSizes1.Items[3].DisplayStyle = ToolStripItemDisplayStyle.Image;

            // Runs last so that positions are worked out from the toolbar sizes set just above.
            LayoutToolbars();
        }

        public void ShowDocument(string filename)
        {
            PdfDocument doc = null;

            // The loader is chosen by the file extension, compared in lower case.
            switch (Path.GetExtension(filename).ToLower())
            {
                case ".pdf":

                    doc = PdfDocument.Load(filename, null, null);
                    break;
                case ".tif":
                case ".tiff":
                case ".png":
                case ".jpg":
                case ".jpeg":
                    doc = getPdfFromImage(filename);
                    break;
                default:
                    break;
            }

            // An unknown extension or a failed image conversion leaves doc null, which clears the
            // viewer.
            pdfViewer1.Document = doc;

            // Applies the toolbar flags again, so changes made after Initialize still hide
            // toolbars here.
            if (!ShowMainToolbar)
                pdfToolStripMain1.Visible = false;
            if (!ShowSearchToolbar)
                pdfToolStripSearch1.Visible = false;
            if (!ShowPageToolbar)
                pdfToolStripPages1.Visible = false;
            if (!ShowSizeToolbar)
                pdfToolStripSizes1.Visible = false;
        }

        public void ShowDocument(byte[] fileData, string fileType)
        {

        }

        public void Clear()
        {
            pdfViewer1.Document = null;
        }

        private void LayoutToolbars()
        {
            // The main toolbar sits at the left, the size toolbar right after it, and the search
            // toolbar against the right edge of the top panel.
            pdfToolStripMain1.Location = new Point(0, 0);
            pdfToolStripSizes1.Location = new Point(pdfToolStripMain1.Right, 0);
            pdfToolStripSearch1.Location = new Point(toolStripContainer1.TopToolStripPanel.Width - pdfToolStripSearch1.Width, 0);
            pdfToolStripPages1.Location = new Point(0, 0);

            pdfToolStripSizes1.Update();
            // Centres the page toolbar by integer division; for a width of 799 and a toolbar width
            // of 211 this gives 399 - 105 = 294.
            var centerPosition = toolStripContainer1.Width / 2 - (pdfToolStripPages1.Right - pdfToolStripPages1.Left) / 2;
            pdfToolStripPages1.Location = new Point(centerPosition, 0);
        }

        private PdfDocument getPdfFromImage(string path)
        {
            try
            {
                // Read through the managed file API, which maps the program's "\" paths under Mono (libgdiplus does not).
                Image img = Image.FromStream(new MemoryStream(File.ReadAllBytes(path)));
                // Each frame of the image comes back as a separate PNG image; non-TIFF files give
                // a single frame.
                Image[] imgs = SplitTiffImagesToArray<Image>(img, ImageFormat.Png).ToArray();

                PdfDocument output = PdfDocument.CreateNew();

                for (int i = 0; i < imgs.Length; i++)
                {
                    // Limits the longest side to 1920 pixels before each frame becomes a PDF
                    // bitmap.
                    Image img1 = ResizeImageToMaxPixels(imgs[i], 1920);

                    PdfBitmap bmp = new PdfBitmap(img1.Width, img1.Height, true, false);
                    using (Graphics g = Graphics.FromImage(bmp.Image))
                    {
                        g.DrawImage(img1, 0, 0, img1.Width, img1.Height);
                    }
                    // Each new page is added at the end and sized in PDF units equal to the
                    // frame's pixel size, so one pixel maps to one unit.
                    PdfPage page = output.Pages.InsertPageAt(output.Pages.Count, img1.Width, img1.Height);
                    PdfImageObject imageObj = PdfImageObject.Create(page.Document, bmp, 0, 0);
                    // An image object covers a unit square, so this matrix stretches it to fill
                    // the whole page.
                    imageObj.Matrix = new FS_MATRIX(img1.Width, 0, 0, img1.Height, 0, 0);

                    page.PageObjects.Add(imageObj);
                    // Writes the added image object into the page's content stream so that it is
                    // shown.
                    page.GenerateContent();
                }

                return output;
            }
            catch (Exception ex)
            {
                // Any failure while reading, splitting or building returns null, and ShowDocument
                // then shows no document.
                return null;
            }
        }

        private static Image ResizeImageToMaxPixels(Image inputImage, float maxPixels)
        {
            var oldHeight = inputImage.Height;
            var oldWidth = inputImage.Width;

            // Figure out the ratio
            int larger = (oldHeight > oldWidth) ? oldHeight : oldWidth;
            // A zero side is treated as 1 to avoid dividing by zero.
            float scaleFactor = maxPixels / (larger == 0 ? 1 : larger);

            // now we can get the new height and width
            float ratio = scaleFactor < 1 ? scaleFactor : 1;
            var newHeight = Convert.ToInt32(inputImage.Height * ratio);
            var newWidth = Convert.ToInt32(inputImage.Width * ratio);

            // Create a new bitmap which will hold the previous resized bitmap
            return new Bitmap(inputImage, new Size(newWidth, newHeight));
        }

        private static List<T> SplitTiffImagesToArray<T>(Image image, ImageFormat format)
        {
            // Frames are counted and selected along the image's first frame dimension.
            Guid objGuid = image.FrameDimensionsList[0];
            FrameDimension objDimension = new FrameDimension(objGuid);

            //Gets the total number of frames in the .tiff file
            int noOfPage = image.GetFrameCount(objDimension);
            List<T> imageList = new List<T>();

            for (int index = 0; index < noOfPage; index++)
            {
                using (MemoryStream objMemStream = new MemoryStream())
                {
                    // Selecting a frame changes the source image, so each frame is saved before
                    // the next one is selected.
                    image.SelectActiveFrame(objDimension, index);
                    image.Save(objMemStream, format);

                    // An image reads its stream from the start and needs it open for as long as
                    // it lives, so it gets a stream of its own that the using below does not close.
                    if (typeof(T) == typeof(Image))
                        imageList.Add((T)(object)Image.FromStream(new MemoryStream(objMemStream.ToArray())));
                    else
                        imageList.Add((T)(object)objMemStream.ToArray());
                }
            }

            return imageList;
        }

        #region Event Handlers
        private void pdfViewer1_Resize(object sender, EventArgs e)
        {
            // The toolbars are placed again whenever the viewer resizes, so the search and page
            // toolbars stay at the right edge and the centre.
            LayoutToolbars();
        }

        private void pdfViewer1_CurrentPageChanged(object sender, EventArgs e)
        {
            if (CurrentPageChanged != null)
                CurrentPageChanged(sender, e);
        }

        private void pdfViewer1_MouseUp(object sender, MouseEventArgs e)
        {
            // Mouse-up is passed on with this control as the sender, not the viewer.
            if (MouseButtonUp != null)
                MouseButtonUp(this, e);
        }

        private void pdfViewer1_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+C copies only when some text is selected, so an empty selection leaves the
            // clipboard unchanged.
            if (e.Control && e.KeyCode == Keys.C && !string.IsNullOrEmpty(pdfViewer1.SelectedText))
                Clipboard.SetText(pdfViewer1.SelectedText);
        }
        #endregion
    }



    public enum MouseModes
    {
        Default,
        None,
        SelectText,
        Pan
    }

    /// <summary>
    /// Cast by integer position to and from the library's page rotation values in ViewRotation, so
    /// the order of the members matters.
    /// </summary>
    public enum Rotations
    {
        RotateNormal,
        Rotate90,
        Rotate180,
        Rotate270
    }
}
