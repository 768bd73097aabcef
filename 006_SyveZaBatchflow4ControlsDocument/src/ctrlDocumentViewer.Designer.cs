namespace SyveZa.Batchflow4.Controls.DocumentViewer
{
    partial class ctrlDocumentViewer
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.toolStripContainer1 = new System.Windows.Forms.ToolStripContainer();
            this.pdfToolStripPages1 = new Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripPages();
            this.pdfToolStripSearch1 = new Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripSearch();
            this.pdfToolStripMain1 = new Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripMain();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.pdfToolStripSizes1 = new Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripSizes();
            this.pdfPrintDocument2 = new Patagames.Pdf.Net.Controls.WinForms.PdfPrintDocument();
            this.pdfViewer1 = new SyveZa.BatchFlow4.Controls.DocumentUtils.FuturePdfViewer();
            this.toolStripContainer1.BottomToolStripPanel.SuspendLayout();
            this.toolStripContainer1.ContentPanel.SuspendLayout();
            this.toolStripContainer1.TopToolStripPanel.SuspendLayout();
            this.toolStripContainer1.SuspendLayout();
            this.pdfToolStripMain1.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolStripContainer1
            // 
            // 
            // toolStripContainer1.BottomToolStripPanel
            // 
            this.toolStripContainer1.BottomToolStripPanel.Controls.Add(this.pdfToolStripPages1);
            // 
            // toolStripContainer1.ContentPanel
            // 
            this.toolStripContainer1.ContentPanel.Controls.Add(this.pdfViewer1);
            this.toolStripContainer1.ContentPanel.Size = new System.Drawing.Size(799, 362);
            this.toolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.toolStripContainer1.Location = new System.Drawing.Point(0, 0);
            this.toolStripContainer1.Name = "toolStripContainer1";
            this.toolStripContainer1.Size = new System.Drawing.Size(799, 476);
            this.toolStripContainer1.TabIndex = 0;
            this.toolStripContainer1.Text = "toolStripContainer1";
            // 
            // toolStripContainer1.TopToolStripPanel
            // 
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.pdfToolStripSearch1);
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.pdfToolStripSizes1);
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.pdfToolStripMain1);
            // 
            // pdfToolStripPages1
            // 
            this.pdfToolStripPages1.Dock = System.Windows.Forms.DockStyle.None;
            this.pdfToolStripPages1.GripMargin = new System.Windows.Forms.Padding(0);
            this.pdfToolStripPages1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.pdfToolStripPages1.Location = new System.Drawing.Point(15, 0);
            this.pdfToolStripPages1.Name = "pdfToolStripPages1";
            this.pdfToolStripPages1.PdfViewer = null;
            this.pdfToolStripPages1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.pdfToolStripPages1.Size = new System.Drawing.Size(211, 27);
            this.pdfToolStripPages1.TabIndex = 7;
            // 
            // pdfToolStripSearch1
            // 
            this.pdfToolStripSearch1.ActiveRecordColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(0)))));
            this.pdfToolStripSearch1.BackColor = System.Drawing.Color.Transparent;
            this.pdfToolStripSearch1.CurrentRecord = 0;
            this.pdfToolStripSearch1.Dock = System.Windows.Forms.DockStyle.None;
            this.pdfToolStripSearch1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.pdfToolStripSearch1.HighlightColor = System.Drawing.Color.FromArgb(((int)(((byte)(50)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(0)))));
            this.pdfToolStripSearch1.Location = new System.Drawing.Point(3, 0);
            this.pdfToolStripSearch1.Name = "pdfToolStripSearch1";
            this.pdfToolStripSearch1.PdfViewer = null;
            this.pdfToolStripSearch1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.pdfToolStripSearch1.SearchFlags = Patagames.Pdf.Enums.FindFlags.None;
            this.pdfToolStripSearch1.SearchText = "";
            this.pdfToolStripSearch1.Size = new System.Drawing.Size(223, 37);
            this.pdfToolStripSearch1.TabIndex = 9;
            // 
            // pdfToolStripMain1
            // 
            this.pdfToolStripMain1.BackColor = System.Drawing.Color.Transparent;
            this.pdfToolStripMain1.Dock = System.Windows.Forms.DockStyle.None;
            this.pdfToolStripMain1.GripMargin = new System.Windows.Forms.Padding(0);
            this.pdfToolStripMain1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.pdfToolStripMain1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripSeparator1});
            this.pdfToolStripMain1.Location = new System.Drawing.Point(3, 62);
            this.pdfToolStripMain1.Name = "pdfToolStripMain1";
            this.pdfToolStripMain1.PdfViewer = null;
            this.pdfToolStripMain1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.pdfToolStripMain1.Size = new System.Drawing.Size(9, 25);
            this.pdfToolStripMain1.TabIndex = 6;
            this.pdfToolStripMain1.Text = "pdfToolStripMain1";
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // pdfToolStripSizes1
            // 
            this.pdfToolStripSizes1.AutoSize = false;
            this.pdfToolStripSizes1.BackColor = System.Drawing.Color.Transparent;
            this.pdfToolStripSizes1.Dock = System.Windows.Forms.DockStyle.None;
            this.pdfToolStripSizes1.GripMargin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.pdfToolStripSizes1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.pdfToolStripSizes1.Location = new System.Drawing.Point(3, 37);
            this.pdfToolStripSizes1.Name = "pdfToolStripSizes1";
            this.pdfToolStripSizes1.PdfViewer = null;
            this.pdfToolStripSizes1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.pdfToolStripSizes1.Size = new System.Drawing.Size(147, 25);
            this.pdfToolStripSizes1.TabIndex = 8;
            // 
            // pdfPrintDocument2
            // 
            this.pdfPrintDocument2.AutoCenter = false;
            this.pdfPrintDocument2.AutoRotate = true;
            this.pdfPrintDocument2.Document = null;
            this.pdfPrintDocument2.PrintSizeMode = Patagames.Pdf.Net.Controls.WinForms.PrintSizeMode.Fit;
            this.pdfPrintDocument2.RenderFlags = ((Patagames.Pdf.Enums.RenderFlags)((Patagames.Pdf.Enums.RenderFlags.FPDF_ANNOT | Patagames.Pdf.Enums.RenderFlags.FPDF_PRINTING)));
            this.pdfPrintDocument2.Scale = 100;
            // 
            // pdfViewer1
            // 
            this.pdfViewer1.BackColor = System.Drawing.Color.White;
            this.pdfViewer1.CurrentIndex = -1;
            this.pdfViewer1.CurrentPageHighlightColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(70)))), ((int)(((byte)(130)))), ((int)(((byte)(180)))));
            this.pdfViewer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pdfViewer1.Document = null;
            this.pdfViewer1.FormHighlightColor = System.Drawing.Color.Transparent;
            this.pdfViewer1.FormsBlendMode = Patagames.Pdf.Enums.BlendTypes.FXDIB_BLEND_MULTIPLY;
            this.pdfViewer1.LoadingIconText = "Loading...";
            this.pdfViewer1.Location = new System.Drawing.Point(0, 0);
            this.pdfViewer1.MouseMode = Patagames.Pdf.Net.Controls.WinForms.MouseModes.Default;
            this.pdfViewer1.Name = "pdfViewer1";
            this.pdfViewer1.OptimizedLoadThreshold = 1000;
            this.pdfViewer1.Padding = new System.Windows.Forms.Padding(10);
            this.pdfViewer1.PageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.pdfViewer1.PageAutoDispose = true;
            this.pdfViewer1.PageBackColor = System.Drawing.Color.White;
            this.pdfViewer1.PageBorderColor = System.Drawing.Color.Black;
            this.pdfViewer1.PageMargin = new System.Windows.Forms.Padding(10);
            this.pdfViewer1.PageSeparatorColor = System.Drawing.Color.Gray;
            this.pdfViewer1.RenderFlags = ((Patagames.Pdf.Enums.RenderFlags)((Patagames.Pdf.Enums.RenderFlags.FPDF_LCD_TEXT | Patagames.Pdf.Enums.RenderFlags.FPDF_NO_CATCH)));
            this.pdfViewer1.ShowCurrentPageHighlight = true;
            this.pdfViewer1.ShowLoadingIcon = true;
            this.pdfViewer1.ShowPageSeparator = true;
            this.pdfViewer1.Size = new System.Drawing.Size(799, 362);
            this.pdfViewer1.SizeMode = Patagames.Pdf.Net.Controls.WinForms.SizeModes.FitToSize;
            this.pdfViewer1.TabIndex = 1;
            this.pdfViewer1.TextSelectColor = System.Drawing.Color.FromArgb(((int)(((byte)(70)))), ((int)(((byte)(70)))), ((int)(((byte)(130)))), ((int)(((byte)(180)))));
            this.pdfViewer1.TilesCount = 2;
            this.pdfViewer1.UseProgressiveRender = true;
            this.pdfViewer1.ViewMode = Patagames.Pdf.Net.Controls.WinForms.ViewModes.Vertical;
            this.pdfViewer1.Zoom = 1F;
            this.pdfViewer1.CurrentPageChanged += new System.EventHandler(this.pdfViewer1_CurrentPageChanged);
            this.pdfViewer1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.pdfViewer1_KeyDown);
            this.pdfViewer1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.pdfViewer1_MouseUp);
            this.pdfViewer1.Resize += new System.EventHandler(this.pdfViewer1_Resize);
            // 
            // ctrlDocumentViewer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.toolStripContainer1);
            this.Name = "ctrlDocumentViewer";
            this.Size = new System.Drawing.Size(799, 476);
            this.toolStripContainer1.BottomToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.BottomToolStripPanel.PerformLayout();
            this.toolStripContainer1.ContentPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.PerformLayout();
            this.toolStripContainer1.ResumeLayout(false);
            this.toolStripContainer1.PerformLayout();
            this.pdfToolStripMain1.ResumeLayout(false);
            this.pdfToolStripMain1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.ToolStripContainer toolStripContainer1;
        private Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripPages pdfToolStripPages1;
        private Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripSearch pdfToolStripSearch1;
        private Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripMain pdfToolStripMain1;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private Patagames.Pdf.Net.Controls.WinForms.ToolBars.PdfToolStripSizes pdfToolStripSizes1;
        private Patagames.Pdf.Net.Controls.WinForms.PdfPrintDocument pdfPrintDocument2;
        private SyveZa.BatchFlow4.Controls.DocumentUtils.FuturePdfViewer pdfViewer1;
    }
}
