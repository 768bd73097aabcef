/*
 * Splits PDF and TIFF documents into separate files and shows PDFs in the GdPicture viewer hosted
 * by this user control. A document is split either one file per page or at separator pages that
 * carry a given 1D barcode value. For PDFs, GetBarcodePages finds the separator pages and
 * PdfSplitOnBarcode hands them to pdfSplit, which writes the page ranges between them. Each output
 * file gets a new GUID name in the output folder, and the split methods return the paths they
 * wrote, in page order. Errors are rethrown inside an Exception that names the method and keeps
 * the original as inner exception, except in PdfDisplay, which shows them in a message box.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;

namespace SyveZa.Controls.PDF
{
    public partial class PDFViewer : UserControl
    {
        public PDFViewer()
        {
            // The license is registered before InitializeComponent so that it is in place when the
            // GdViewer is constructed.
            GdPicture14.LicenseManager lm = new GdPicture14.LicenseManager();
            lm.RegisterKEY(@"YOUR-GDPICTURE-LICENSE-KEY");
           
            InitializeComponent();
        }

        /// <summary>
        /// Fixed value; the code never changes it.
        /// </summary>
        public int Version
        {
            get { return 5; }
        }

        /// <summary>
        /// Writes each page of PDFFile to its own new PDF in outputFolder and returns the paths in
        /// page order, so a 3-page input gives 3 paths.
        /// </summary>
        public List<string> PDFSplitAllPages(string PDFFile, string outputFolder)
        {
            List<string> outputFiles = new List<string>();

            try
            {
                GdPicture14.GdPicturePDF pdfIn = new GdPicture14.GdPicturePDF();
                pdfIn.LoadFromFile(PDFFile, true);

                int totalPages = pdfIn.GetPageCount();
                // GdPicture page numbers are 1-based, so the loop runs from 1 to totalPages
                // inclusive.
                for (int i=1; i <= totalPages; i++)
                {
                    // A fresh GUID name for each page keeps the output files from colliding with
                    // each other or with existing files.
                    string outFile = Path.Combine(outputFolder, Guid.NewGuid().ToString() + ".pdf");

                    GdPicture14.GdPicturePDF pdfOut = new GdPicture14.GdPicturePDF();
                    pdfOut.NewPDF();
                    pdfOut.ClonePage(pdfIn, i);
                    pdfOut.SaveToFile(outFile);

                    outputFiles.Add(outFile);
                    // The output document is closed after each save so the next page starts from a
                    // new, empty PDF.
                    pdfOut.CloseDocument();
                }
            }
            catch (Exception ex)
            {
                throw new Exception("PDFSplitAllPages(" + PDFFile + "):" + ex.Message, ex);
            }
            return outputFiles;
        }

        /// <summary>
        /// Writes each page of a multi-page TIFF to its own TIFF file with the source compression;
        /// a single-page TIFF is copied unchanged under a new name.
        /// </summary>
        public List<string> TifSplitAllPages(string tifFile, string outputFolder)
        {
            List<string> outputFiles = new List<string>();

            try
            {
                GdPicture14.GdPictureImaging gd = new GdPicture14.GdPictureImaging();
                // Output paths are built by string concatenation, so a trailing separator is added
                // first.
                if (outputFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) == false) { outputFolder += Path.DirectorySeparatorChar; }
                int img = gd.CreateGdPictureImageFromFile(tifFile);

                if (gd.TiffIsMultiPage(img) == true)
                {
                    GdPicture14.TiffCompression tifCompression = gd.GetTiffCompression(img);

                    int imgOut = 0;
                    // The page count is read again on every pass; pages are 1-based.
                    for(int i = 1;i <= gd.TiffGetPageCount(img); i++)
                    {
                        string imgPath = outputFolder + Guid.NewGuid().ToString() + ".tif";
                        outputFiles.Add(imgPath);
                        // Selecting the page first makes the clone below hold only that page.
                        gd.TiffSelectPage(img, i); 
                        imgOut = gd.CreateClonedGdPictureImage(img);  
                        gd.TiffSaveAsMultiPageFile(imgOut, imgPath, tifCompression);      
                        gd.TiffCloseMultiPageFile(imgOut);
                        gd.ReleaseGdPictureImage(imgOut);
                    }

                    gd.ReleaseGdPictureImage(img);
                }
                else
                {
                    string outPath = outputFolder + Guid.NewGuid().ToString() + ".tif";
                    File.Copy(tifFile, outPath);
                    outputFiles.Add(outPath);
                }
            }
            catch(Exception ex)
            {
                throw new Exception("TifSplitAllPages(" + tifFile + "):" + ex.Message, ex);
            }
            return outputFiles;
        }

 
        /// <summary>
        /// Splits a multi-page TIFF at pages whose barcode matches barcodeValue, ignoring case.
        /// Matching pages are dropped and act only as separators, so with pages 1 to 5 and a match
        /// on page 3 the result is one file with pages 1-2 and one with pages 4-5.
        /// </summary>
        public List<string> TifSplitOnBarcode(string tifFile, string barcodeValue, string outputFolder)
        {
            List<string> outputFiles = new List<string>();

            try
            {

                GdPicture14.GdPictureImaging gd = new GdPicture14.GdPictureImaging();
                if(outputFolder.EndsWith(Path.DirectorySeparatorChar.ToString())==false) { outputFolder += Path.DirectorySeparatorChar; }
                int img = gd.CreateGdPictureImageFromFile(tifFile);

                if (gd.TiffIsMultiPage(img) == true)
                {
                    GdPicture14.TiffCompression tifCompression = gd.GetTiffCompression(img);

                    int imgOut = 0;
                    // Shared state across pages: pageFound marks the current page as a separator,
                    // outFile is the file being filled ("" when none is open), and pageMultiOut is
                    // the image handle of that open multi-page file.
                    bool pageFound = false;
                    string outFile = "";
                    int pageMultiOut = 0;
                    for (int i = 1; i <= gd.TiffGetPageCount(img); i++)
                    {
                        gd.TiffSelectPage(img, i);
                        // The barcode scan runs on a clone of the selected page, so the source
                        // image keeps its page selection.
                        imgOut = gd.CreateClonedGdPictureImage(img);
                        gd.Barcode1DReaderDoScan(imgOut, GdPicture14.Barcode1DReaderScanMode.BestQuality);

                        if(gd.GetStat() == GdPicture14.GdPictureStatus.OK)
                        {
                            int cntBarcodes = gd.Barcode1DReaderGetBarcodeCount();
                            if(cntBarcodes > 0)
                            {
                                for(int j = 1; j <= cntBarcodes; j++)
                                {
                                    // Any one matching barcode on the page is enough to mark it as
                                    // a separator.
                                    if (gd.Barcode1DReaderGetBarcodeValue(j).ToUpper() == barcodeValue.ToUpper())
                                    {
                                        pageFound = true;
                                    }
                                }
                            }
                        }

                        gd.ReleaseGdPictureImage(imgOut);

                        if(pageFound==true)
                        {
                            // A separator closes the open output file, if there is one; resetting
                            // outFile makes the next ordinary page start a new file.
                            if(pageMultiOut != 0)
                            {
                                gd.TiffCloseMultiPageFile(pageMultiOut);
                                gd.ReleaseGdPictureImage(pageMultiOut);
                            }                               
                            outFile = "";
                            pageFound = false;
                        }
                        else
                        {
                            
                            if (outFile == "")
                            {
                                // The first page of a new output creates the file, and
                                // pageMultiOut becomes the handle that later
                                // TiffAddToMultiPageFile calls append to.
                                pageMultiOut = gd.CreateClonedGdPictureImage(img);
                                outFile = outputFolder + Guid.NewGuid().ToString() + ".tif";
                                gd.TiffSaveAsMultiPageFile(pageMultiOut, outFile, tifCompression);
                                outputFiles.Add(outFile);
                            }
                            else
                            {
                                // Appends the currently selected page of the source image to the
                                // open output file.
                                gd.TiffAddToMultiPageFile(pageMultiOut, img);
                            }
                        }
                    }
                    // Finishes the last open output file and frees the source image.
                    gd.TiffCloseMultiPageFile(pageMultiOut);
                    gd.ReleaseGdPictureImage(pageMultiOut);
                    gd.ReleaseGdPictureImage(img);
                    gd = null;
                }
                else
                {
                    string outPath = outputFolder + Guid.NewGuid().ToString() + ".tif";
                    File.Copy(tifFile, outPath);
                    outputFiles.Add(outPath);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("TifSplitOnBarcode(" + tifFile + "):" + ex.Message, ex);
            }

            return outputFiles;
        }

        /// <summary>
        /// Moves pdfFile into workingFolder under a GUID name, so it no longer exists at its
        /// original path. It then splits the file at barcode pages, writing into outputFolder.
        /// Returns an empty list if pdfFile is missing or outputFolder cannot be created.
        /// </summary>
        public List<string> PdfSplitOnBarcode(string pdfFile, string barcodeValue, string outputFolder, int dpi, string workingFolder)
        {
            try
            {
                List<string> output = new List<string>();

                if (File.Exists(pdfFile) == false) { return output; }
                if (Directory.Exists(outputFolder) == false)
                {
                    try
                    {
                        Directory.CreateDirectory(outputFolder);
                    }
                    catch (Exception)
                    {
                        return output;
                    }
                }

                if (workingFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) == false) { workingFolder += Path.DirectorySeparatorChar; }
                if (outputFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) == false) { outputFolder += Path.DirectorySeparatorChar; }


                string PDFFile = workingFolder + Guid.NewGuid().ToString() + ".pdf";
                List<int> retPages;
                 

                try
                {
                    // A failed move stops the method here, before any barcode scan.
                    File.Move(pdfFile, PDFFile);
                }
                catch (Exception ex)
                {
                    throw new Exception("PdfSplitOnBarcode():" + ex.Message, ex);
                }

                retPages = GetBarcodePages(PDFFile, barcodeValue, dpi);


                // With no separator pages the whole document is moved to the output folder as one
                // file.
                if (retPages.Count == 0)
                {
                    try
                    {
                        string outFile = outputFolder + Guid.NewGuid().ToString() + ".pdf";
                        File.Move(PDFFile, outFile);

                        output.Add(outFile);
                    }
                    catch (Exception ex)
                    {
                        throw new Exception("PdfSplitOnBarcode():" + ex.Message, ex);
                    }
                }
                else
                {
                    output = pdfSplit(PDFFile, retPages, outputFolder, dpi);
                }
                // After the move above the working copy no longer exists, and File.Delete does not
                // throw for a missing file; otherwise the working copy is removed once split.
                File.Delete(PDFFile);
                return output;

            }
            catch (Exception ex)
            {
                throw new Exception("PdfSplutOnBarcode(" + pdfFile + "):" + ex.Message, ex);
            }
        }


        /// <summary>
        /// Copies the page ranges between the separator pages in splitPages into new PDFs. The
        /// separator pages themselves are left out. splitPages must be non-empty and in ascending
        /// order.
        /// </summary>
        private List<string> pdfSplit(string pdfFile, List<int> splitPages, string outFolder, int dpi)
        {
            List<string> output = new List<string>();

            if (File.Exists(pdfFile) == false) { return output; }

            try
            {
                GdPicture14.GdPicturePDF pdf = new GdPicture14.GdPicturePDF();
                GdPicture14.GdPicturePDF newpdf = new GdPicture14.GdPicturePDF();
                newpdf.NewPDF();
                pdf.LoadFromFile(pdfFile, false);


                // If the last separator is before the final page, a sentinel of page count + 1 is
                // appended to splitPages itself so the trailing pages form a final range. For
                // example, separators [3,6] in 8 pages become [3,6,9].
                int maxPage = splitPages[splitPages.Count - 1];
                if (maxPage < pdf.GetPageCount())
                {
                    splitPages.Add(pdf.GetPageCount() + 1);
                }


                int lastPage = 1;
                for (int i = 0; i < splitPages.Count; i++)
                {
                    // A range ends on the page before the separator. Tracing [3,6,9]: nextSplit 2
                    // writes pages 1-2, then 5 writes 4-5, then 8 writes 7-8.
                    int nextSplit = splitPages[i] - 1;
                    // An empty range is skipped. This covers a separator on page 1 (nextSplit 0)
                    // and a repeated page number such as [3,3].
                    if (nextSplit >= lastPage)
                    {
                        newpdf.NewPDF();
                        string filePath = outFolder + Guid.NewGuid().ToString() + ".pdf";

                        for (int j = lastPage; j <= nextSplit; j++)
                        {
                            newpdf.ClonePage(pdf, j);
                            // The file is saved when the range's last page has been cloned.
                            if (j == nextSplit)
                            {
                                newpdf.SaveToFile(filePath);
                                newpdf.CloseDocument();
                                newpdf.NewPDF();
                                output.Add(filePath);
                            }
                        }
                    }
                    // The next range starts one page past the separator, which skips the separator
                    // page.
                    lastPage = nextSplit + 2;
                }
                pdf.CloseDocument();
                pdf.Dispose();
                pdf = null;
                return output;
            }
            catch (Exception ex)
            {
                throw new Exception("PdfSpit():" + ex.Message, ex);
            }
        }

        
        /// <summary>
        /// Returns the 1-based numbers of pages whose 1D barcodes match barcodeString, after
        /// trimming and ignoring case. It returns an empty list for a missing file, a name without
        /// a .pdf extension or a blank barcode string.
        /// </summary>
        public List<int> GetBarcodePages(string pdfFile, string barcodeString, int dpi)
        {
            List<int> output = new List<int>();
            try
            {
                if (File.Exists(pdfFile) == false) { return output; }
                if (pdfFile.ToLower().EndsWith(".pdf") == false) { return output; }
                if (barcodeString.Trim() == string.Empty) { return output; }


                GdPicture14.GdPicturePDF pdf = new GdPicture14.GdPicturePDF();
                
                pdf.LoadFromFile(pdfFile, false);
                

                // Only documents with more than one page are scanned, so a one-page PDF always
                // yields an empty list.
                if(pdf.GetPageCount() > 1)
                {
                    Int32 gdImage = 0;

                    GdPicture14.GdPictureImaging oGdPictureImaging = new GdPicture14.GdPictureImaging();

                    for(int i=1;i <= pdf.GetPageCount(); i++)
                    {
                        pdf.SelectPage(i);
                        // Each page is rendered to an image at 300 dpi, because the barcode reader
                        // works on images.
                        gdImage = pdf.RenderPageToGdPictureImage(300, true, 0);
                        oGdPictureImaging.Barcode1DReaderDoScan(gdImage, GdPicture14.Barcode1DReaderScanMode.BestSpeed);
                        if (oGdPictureImaging.GetStat() == GdPicture14.GdPictureStatus.OK)
                        {
                            // the number of barcodes read
                            int cntBarcodes = oGdPictureImaging.Barcode1DReaderGetBarcodeCount();

                            // browse each barcode
                            if(cntBarcodes > 0)
                            {
                                for (int ib = 1; ib <= cntBarcodes; ib++)
                                {
                                    if(oGdPictureImaging.Barcode1DReaderGetBarcodeValue(ib).ToUpper().Trim() == barcodeString.Trim().ToUpper())
                                    {
                                        // A page with several matching barcodes is added once per
                                        // match; pdfSplit skips the empty ranges this repetition
                                        // produces.
                                        output.Add(i);
                                    }
                                }                               
                            }
                        }

                        // Each rendered page image is released before the next page is rendered.
                        oGdPictureImaging.ReleaseGdPictureImage(gdImage);
                    }
                    oGdPictureImaging = null;
                }

                pdf.CloseDocument();
                pdf.Dispose();
                pdf = null;

                return output;
            }
            catch (Exception ex)
            {
                throw new Exception("pdfViewer.GetBarcodePages(): " + ex.Message, ex);
            }
        }

        /// <summary>
        /// Failures are shown to the user in a message box and not rethrown, so the caller cannot
        /// tell whether the display succeeded.
        /// </summary>
        public void PdfDisplay(string pdfFile)
        {
            try
            {
                GdPicture14.GdPictureStatus status = new GdPicture14.GdPictureStatus();
                status = gd.DisplayFromFile(pdfFile);
                if (status != GdPicture14.GdPictureStatus.OK) throw new Exception("Could not open PDF: " + status.ToString());

                status = gd.DisplayFirstPage();
                if (status != GdPicture14.GdPictureStatus.OK) throw new Exception("Could not load PDF page: " + status.ToString());
            }
            catch(Exception oEx)
            {
                MessageBox.Show(oEx.Message);
            }
        }
    }
}
