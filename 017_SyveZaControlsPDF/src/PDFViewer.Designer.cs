namespace SyveZa.Controls.PDF
{
    partial class PDFViewer
    {
        private System.ComponentModel.IContainer components = null;

        private GdPicture14.GdViewer gd;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.gd = new GdPicture14.GdViewer();
            this.SuspendLayout();
            // 
            // gd
            // 
            this.gd.AllowDropFile = false;
            this.gd.AnimateGIF = true;
            this.gd.AnnotationDropShadow = false;
            this.gd.AnnotationResizeRotateHandlesColor = System.Drawing.Color.FromArgb(0, 0, 128);
            this.gd.AnnotationResizeRotateHandlesScale = 1F;
            this.gd.AutoScrollMargin = new System.Drawing.Size(0, 0);
            this.gd.AutoScrollMinSize = new System.Drawing.Size(0, 0);
            this.gd.BackColor = System.Drawing.Color.Black;
            this.gd.BackgroundImage = null;
            this.gd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.gd.ContinuousViewMode = true;
            this.gd.DisplayQuality = GdPicture14.DisplayQuality.DisplayQualityAutomatic;
            this.gd.DisplayQualityAuto = false;
            this.gd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gd.DocumentAlignment = GdPicture14.ViewerDocumentAlignment.DocumentAlignmentMiddleCenter;
            this.gd.DocumentPosition = GdPicture14.ViewerDocumentPosition.DocumentPositionMiddleCenter;
            this.gd.EnableDeferredPainting = true;
            this.gd.EnabledProgressBar = true;
            this.gd.EnableICM = false;
            this.gd.EnableMenu = true;
            this.gd.EnableMouseWheel = true;
            this.gd.EnableTextSelection = true;
            this.gd.ForceScrollBars = false;
            this.gd.ForceTemporaryMode = false;
            this.gd.ForeColor = System.Drawing.Color.Black;
            this.gd.Gamma = 1F;
            this.gd.HQAnnotationRendering = true;
            this.gd.IgnoreDocumentResolution = false;
            this.gd.KeepDocumentPosition = false;
            this.gd.Location = new System.Drawing.Point(0, 0);
            this.gd.LockViewer = false;
            this.gd.MagnifierHeight = 90;
            this.gd.MagnifierWidth = 160;
            this.gd.MagnifierZoomX = 2F;
            this.gd.MagnifierZoomY = 2F;
            this.gd.MouseButtonForMouseMode = GdPicture14.MouseButton.MouseButtonLeft;
            this.gd.MouseMode = GdPicture14.ViewerMouseMode.MouseModePan;
            this.gd.MouseWheelMode = GdPicture14.ViewerMouseWheelMode.MouseWheelModeZoom;
            this.gd.Name = "gd";
            this.gd.PageDisplayMode = GdPicture14.PageDisplayMode.SinglePageView;
            this.gd.PdfDisplayFormField = true;
            this.gd.PdfEnableFileLinks = true;
            this.gd.PdfEnableLinks = true;
            this.gd.PdfIncreaseTextContrast = false;
            this.gd.PdfShowDialogForPassword = true;
            this.gd.PdfShowOpenFileDialogForDecryption = true;
            this.gd.PdfVerifyDigitalCertificates = false;
            this.gd.RectBorderColor = System.Drawing.Color.Black;
            this.gd.RectBorderSize = 1;
            this.gd.RectIsEditable = true;
            this.gd.RegionsAreEditable = true;
            this.gd.RenderGdPictureAnnots = true;
            this.gd.ScrollBars = true;
            this.gd.ScrollLargeChange = ((short)(50));
            this.gd.ScrollSmallChange = ((short)(1));
            this.gd.SilentMode = true;
            this.gd.Size = new System.Drawing.Size(607, 341);
            this.gd.TabIndex = 0;
            this.gd.ViewRotation = System.Drawing.RotateFlipType.RotateNoneFlipNone;
            this.gd.Zoom = 1D;
            this.gd.ZoomCenterAtMousePosition = false;
            this.gd.ZoomMode = GdPicture14.ViewerZoomMode.ZoomMode100;
            this.gd.ZoomStep = 25;
            // 
            // PDFViewer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gd);
            this.Name = "PDFViewer";
            this.Size = new System.Drawing.Size(607, 341);
            this.ResumeLayout(false);

        }
    }
}
