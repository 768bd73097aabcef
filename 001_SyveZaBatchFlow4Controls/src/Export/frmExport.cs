/*
 * Shows an export dialog for a collection of grid rows and builds, on a background thread, either
 * PDF documents or ZIP archives from each row's documents, detail tables and attachments. The
 * constructor restores the last choices from user settings, and the OK handler saves them again
 * and starts the worker thread. The worker goes through the rows in order, turning files into PDF
 * pages with the GeneratePDF overloads and adding detail pages with AppendDetails, which builds
 * its tables through the four TryGet methods. It puts its output in the public Result, Results,
 * ZipResult or ZipResults fields and then closes the dialog with OK. Cancel and closing the form
 * set an abort flag that the worker checks once per row, and then wait for the thread to end.
 */
using Syveza;
using Syveza.BFOnline.Library.DTO;
using Syveza.Entities;
using static Syveza.Enumerations;
using Infragistics.Win.UltraWinGrid;
using Spire.Pdf;
using Spire.Pdf.Graphics;
using Spire.Pdf.Tables;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Threading;
using System.Windows.Forms;
using HistoryEvent = Syveza.HistoryEvent;
using User = Syveza.Entities.User;

namespace SyveZa.BatchFlow4.Controls.Export;
using static Syveza.SharedSession;

/// <summary>Export dialog class.</summary>
public partial class frmExport: System.Windows.Forms.Form
{
  #region Private fields
  /// <summary>
  /// These control fields are filled in by InitializeComponent in the designer half of this partial
  /// class, so the form needs the full constructor before they can be used.
  /// </summary>
  internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Options;
  private System.Windows.Forms.GroupBox GroupBox_Format;
  private System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
  private System.Windows.Forms.RadioButton RadioButton_mergedPDF;
  private System.Windows.Forms.RadioButton Radiobutton_Zipped;
  private System.Windows.Forms.GroupBox GroupBox_Include;
  private System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Include;
  private System.Windows.Forms.CheckBox CheckBox_Fields;
  private System.Windows.Forms.CheckBox CheckBox_Accounting;
  private System.Windows.Forms.CheckBox CheckBox_Notes;
  private System.Windows.Forms.CheckBox CheckBox_History;
  private System.Windows.Forms.CheckBox CheckBox_Attachments;
  private System.Windows.Forms.GroupBox GroupBox_Orientation;
  private System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Orientation;
  private System.Windows.Forms.RadioButton RadioButton_Portrait;
  private System.Windows.Forms.RadioButton RadioButton_Landscape;

  /// <summary>
  /// When true, every row gets its own output: an entry in Results, or its own archive in
  /// ZipResults. When false, all rows go into Result or ZipResult.
  /// </summary>
  bool _multipleDocuments = false;
  /// <summary>
  /// Set on the UI thread by Cancel and read by the worker only after it finishes a row, so an
  /// abort takes effect between rows and never in the middle of one.
  /// </summary>
  bool _abort = false;
  /// <summary>
  /// One worker thread per dialog. It is started once, from the OK handler, and a thread cannot be
  /// started a second time.
  /// </summary>
  readonly System.Threading.Thread Background;
  /// <summary>
  /// Each row must provide the "ID"/"Id"/"id" cell holding the invoice Guid, and it may provide
  /// "DocId", which then names that row's output.
  /// </summary>
  readonly ICollection<UltraGridRow> Items;
  PdfDocument _result;
  IList<PdfDocument> _results;

  /// <summary>
  /// If this value is true, a ZIP file will be generated. Which means the ZipResult
  /// field must be evaluated. Otherwise the export is written directly to a PDFDocument
  /// and in this case the Result field will be set.
  /// </summary>
  public bool ExportToZIP
  {
    // Callers read this after the dialog closes to choose between the ZIP fields and the PDF
    // fields. When ZIP export is not allowed, the constructor checks the merged option, so this
    // returns false.
    get { return Radiobutton_Zipped.Checked; }
  }

  #endregion
  #region Public fields

  #region PDF export fields
  /// <summary>End result</summary>
  public PdfDocument Result = new PdfDocument();

  /// <summary>End result</summary>
  public List<PdfDocument> Results = new List<PdfDocument>();
  #endregion

  #region ZIP export fields
  /// <summary>
  /// Zip result. In this field is a ZIP archive stored. This archive contains every
  /// attached document for every selected invoice. This is set only if ExportToZIP is
  /// true.
  /// </summary>
  public byte[] ZipResult = null;

  /// <summary>
  /// Filled only in separate ZIP mode with multiple documents: one pair per row, keyed by DocId or
  /// id, holding the bytes of that row's archive.
  /// </summary>
  public List<KeyValuePair<string, byte[]>> ZipResults = new List<KeyValuePair<string, byte[]>>();
  #endregion

  #endregion
  #region Private fields
  /// <summary>
  /// Also decides whether OK saves the format choice, so a hidden format group never overwrites the
  /// stored setting.
  /// </summary>
  private bool _allowZipExport = false;
  #endregion
  #region Public constructors
  /// <summary>Constructs new frmExport class instance.</summary>
  public frmExport()
  {
    // Only creates the worker thread. InitializeComponent is not called here, so every control
    // field stays null.
    Background = new System.Threading.Thread(Worker);
  }

  /// <summary>Constructs new form instance.</summary>
  /// <param name="Message">Textmessage to display.</param>
  /// <param name="Button">Caption of button.</param>
  /// <param name="Items">Invoices to generate PDFs from.</param>
  /// <param name="MultipleDocuments">Indicates whether multiple PDF documents should be generated for each invoice.</param>
  /// <param name="allowZipExport">Indicates that Zip-exports will be displayed.</param>
  /// <exception cref="System.ArgumentNullException">Thrown when at least on argument is null.</exception>
  public frmExport(string Message, string Button, ICollection<UltraGridRow> Items, bool MultipleDocuments, bool allowZipExport)
  {
    // The thread object exists before the checks below, but it runs only when OK is clicked.
    Background = new System.Threading.Thread(Worker);

    #region Preliminary checks.
    if (Message == null)
      throw new System.ArgumentNullException("Message");

    if (Button == null)
      throw new System.ArgumentNullException("Button");

    if (Items == null)
      throw new System.ArgumentNullException("Items");
    #endregion

    // Must run before any control is touched below, because it creates every control.
    InitializeComponent();

    this.Items = Items;
    #region Custom initialization
    // Only a stored "1" means landscape. A missing setting falls back to "0", which selects
    // portrait.
    if (Session.UserSettings.GetSetting("EXPORT_ORIENTATION", "0").Value == "1")
    {
      RadioButton_Landscape.Checked = true;
    }
    else
    {
      RadioButton_Portrait.Checked = true;
    }
    // Without ZIP permission the format group is hidden and merged is forced, so the worker always
    // takes the PDF path.
    if (allowZipExport)
    {
      GroupBox_Format.Visible = true;
      if (Session.UserSettings.GetSetting("EXPORT_FORMAT", "0").Value == "1")
        Radiobutton_Zipped.Checked = true;
      else
        RadioButton_mergedPDF.Checked = true;
    }
    else
    {
      RadioButton_mergedPDF.Checked = true;
      GroupBox_Format.Visible = false;
    }
    // Each include option is checked only when its stored value is exactly "1".
    CheckBox_Accounting.Checked = (Session.UserSettings.GetSetting("EXPORT_ACCOUNTING", "0").Value == "1");
    CheckBox_Attachments.Checked = (Session.UserSettings.GetSetting("EXPORT_ATTACHMENTS", "0").Value == "1");
    CheckBox_Fields.Checked = (Session.UserSettings.GetSetting("EXPORT_FIELDS", "0").Value == "1");
    CheckBox_History.Checked = (Session.UserSettings.GetSetting("EXPORT_HISTORY", "0").Value == "1");
    CheckBox_Notes.Checked = (Session.UserSettings.GetSetting("EXPORT_NOTES", "0").Value == "1");
    #endregion

    #region Translate controls
    Button_Cancel.Text = Session.Translate.GetText("CANCEL");
    CheckBox_Accounting.Text = Session.Translate.GetText("ACCOUNTING");
    CheckBox_Attachments.Text = Session.Translate.GetText("ATTACHMENTS");
    CheckBox_Fields.Text = Session.Translate.GetText("FIELDS");
    CheckBox_History.Text = Session.Translate.GetText("HISTORY");
    CheckBox_Notes.Text = Session.Translate.GetText("NOTES");
    GroupBox_Include.Text = Session.Translate.GetText("INCLUDE");
    GroupBox_Format.Text = Session.Translate.GetText("FORMAT");
    GroupBox_Orientation.Text = Session.Translate.GetText("ORIENTATION");
    RadioButton_Landscape.Text = Session.Translate.GetText("ORIENTATION_LANDSCAPE");
    RadioButton_Portrait.Text = Session.Translate.GetText("ORIENTATION_PORTRAIT");
    RadioButton_mergedPDF.Text = Session.Translate.GetText("MERGED");
    Radiobutton_Zipped.Text = Session.Translate.GetText("SEPARATELY");
    // The OK caption and the message come from the caller, while the other captions come from the
    // translation table.
    Button_OK.Text = Button;
    Label.Text = Message;
    PictureBox.Image = System.Drawing.SystemIcons.Question.ToBitmap();
    Text = Session.Configuration.SystemName;
    #endregion

    _multipleDocuments = MultipleDocuments;
    _allowZipExport = allowZipExport;

    // Called once before the handlers are attached so that the orientation group starts in the
    // right enabled state. Attachments are not wired up because they never produce detail pages,
    // and only detail pages use the orientation.
    Changed();
    CheckBox_Accounting.CheckedChanged += (sender, e) => Changed();
    CheckBox_Fields.CheckedChanged += (sender, e) => Changed();
    CheckBox_History.CheckedChanged += (sender, e) => Changed();
    CheckBox_Notes.CheckedChanged += (sender, e) => Changed();

    // Closing the form, including through the Cancel button whose DialogResult closes it, also
    // goes through Cancel, so the worker is always stopped and joined before the form goes away.
    FormClosing += FrmExport_FormClosing;
  }
  #endregion
  #region Private methods
  /// <summary>
  /// Enables the orientation options only when detail pages are included.
  /// </summary>
  private void Changed()
  {
    // These are the same four checkboxes the worker tests before it calls AppendDetails.
    GroupBox_Orientation.Enabled = CheckBox_Accounting.Checked || CheckBox_Fields.Checked || CheckBox_History.Checked || CheckBox_Notes.Checked;
  }
  
  /// <summary>
  /// Runs on Background. UI updates are posted with BeginInvoke, each inside try/catch, so a
  /// failing post cannot stop the export.
  /// </summary>
  private void Worker()
  {
    try
    {
      // The ZIP path never converts documents. It copies the downloaded files into the archive as
      // they are and renders only the detail pages as PDF.
      if(Radiobutton_Zipped.Checked)
      {
        #region Zip export
        // Separate mode: one archive per row, collected in ZipResults.
        if(_multipleDocuments)
        {
          foreach(UltraGridRow Item in Items)
          {
            // DocId names the row's output when that cell exists, otherwise the id cell does. This
            // fallback repeats in all three loops.
            string fileName = string.Empty;
            if (Item.Cells["DocId"] != null)
              fileName = Item.Cells["DocId"].Value.ToString();
            else
              fileName = Item.Cells["id"].Value.ToString();

            // Each request should generate a single ZIP file
            using (MemoryStream zipDocument = new MemoryStream())
            {
              // Create archive
              using (ZipArchive archive = new ZipArchive(zipDocument, ZipArchiveMode.Create, true))
              {
                // Add invoice documents to zip file
                foreach (Document d in Session.Invoices.GetDocumentList((Guid)Item.Cells["ID"].Value))
                {
                  // Each document must be downloaded before its LocalReadonlyFilePath can be read.
                  d.EnsureDownload();
                  // In separate mode the invoice files sit at the root of the archive, named after
                  // their local file name.
                  archive.CreateEntryFromFile(d.LocalReadonlyFilePath, Path.GetFileName(d.LocalReadonlyFilePath) ?? "");
                }

                // Detail pages are rendered only when at least one detail section is chosen, which
                // is the same test Changed uses.
                if(CheckBox_Accounting.Checked || CheckBox_Fields.Checked || CheckBox_History.Checked || CheckBox_Notes.Checked)
                {
                  var doc = new PdfDocument();
                  AppendDetails(doc, Item);

                  // For fileName "A1" the entry becomes "A1\A1.pdf", a folder named after the row
                  // holding one PDF.
                  var fileInArchiveName = @fileName + "\\" + fileName + ".pdf";
                  var zipArchiveEntry = archive.CreateEntry(fileInArchiveName);
                  using (Stream entryStream = zipArchiveEntry.Open())
                  {
                    doc.SaveToStream(entryStream);
                  }
                }

                // Add invocie attachments
                if(CheckBox_Attachments.Checked)
                {
                  foreach (Document d in Session.Documents.GetDocumentsInFolder((Guid)Item.Cells["id"].Value))
                  {
                    d.EnsureDownload();
                    // Attachments go under an "Attachments\" folder inside the row's archive.
                    archive.CreateEntryFromFile(d.LocalReadonlyFilePath, "Attachments\\" + Path.GetFileName(d.LocalReadonlyFilePath));
                  }
                }

                // This progress step runs once per row, which matches ProgressBar.Maximum =
                // Items.Count set in the OK handler.
                try { BeginInvoke(new Action(() => { ProgressBar.Value += 1; })); }
                catch { }

                // Returning here discards the unfinished archive of the current row, while
                // ZipResults keeps the archives of the rows already done. No OK result is posted.
                if (_abort)
                  return;
              }

              // ToArray runs only after the archive has been disposed, because disposing writes
              // the end of the ZIP. The archive was created with leaveOpen true, so the stream can
              // still be read.
              ZipResults.Add(new KeyValuePair<string, byte[]>(fileName, zipDocument.ToArray()));
            }
          }
        }
        else
        {
          // Merged mode: one archive for all rows, with each row's files placed under a folder
          // named after that row.
          using (var zipDocument = new MemoryStream())
          {
            // Create archive
            using (ZipArchive archive = new ZipArchive(zipDocument, ZipArchiveMode.Create, true))
            {
              foreach (UltraGridRow Item in Items)
              {
                string fileName = string.Empty;
                if (Item.Cells["DocId"] != null)
                  fileName = Item.Cells["DocId"].Value.ToString();
                else
                  fileName = Item.Cells["id"].Value.ToString();

                // Add invoice documents to zip file
                foreach (Document d in Session.Invoices.GetDocumentList((Guid)Item.Cells["ID"].Value))
                {
                  d.EnsureDownload();
                  // For fileName "A1" and a file "x.pdf", the entry is "A1\x.pdf".
                  archive.CreateEntryFromFile(d.LocalReadonlyFilePath, fileName + "\\" + Path.GetFileName(d.LocalReadonlyFilePath));
                }

                if (CheckBox_Accounting.Checked || CheckBox_Fields.Checked || CheckBox_History.Checked || CheckBox_Notes.Checked)
                {
                  var doc = new PdfDocument();
                  AppendDetails(doc, Item);

                  var fileInArchiveName = @fileName + "\\" + fileName + ".pdf";
                  var zipArchiveEntry = archive.CreateEntry(fileInArchiveName);
                  using (Stream entryStream = zipArchiveEntry.Open())
                  {
                    doc.SaveToStream(entryStream);
                  }
                }

                // Add invocie attachments
                if (CheckBox_Attachments.Checked)
                {
                  foreach (Document d in Session.Documents.GetDocumentsInFolder((Guid)Item.Cells["id"].Value))
                  {
                    d.EnsureDownload();
                    // Add file to archive
                    archive.CreateEntryFromFile(d.LocalReadonlyFilePath, fileName + "\\Attachments\\" + Path.GetFileName(d.LocalReadonlyFilePath));
                  }
                }

                try { BeginInvoke(new Action(() => { ProgressBar.Value += 1; })); }
                catch { }

                // An abort leaves ZipResult null.
                if (_abort)
                  return;
              }
            }

            // This copy is taken after the archive has been disposed, for the same reason as in
            // separate mode.
            ZipResult = zipDocument.ToArray();
          }
        }
        #endregion
      }
      else
      {
        #region Regular PDF export
        // The PDF path copies pages into Result. With multiple documents it hands Result over to
        // Results after each row and starts a new document.
        foreach(UltraGridRow Item in Items)
        {
          string fileName = string.Empty;
          if (Item.Cells["DocId"] != null)
          {
            fileName = Item.Cells["DocId"].Value.ToString();
          }
          else
          {
            fileName = Item.Cells["id"].Value.ToString();
          }

          #region Generate invoice document
          // The pages of the invoice documents come first, then the detail pages, then the
          // attachments, all in this per-row order.
          foreach(Document Document in Session.Invoices.GetDocumentList((Guid)Item.Cells["ID"].Value))
          {
            // Null means the conversion failed and a warning has already been posted. An empty
            // document means the format is unknown or the PDF did not load, and the Pages.Count
            // test below skips it.
            var pd2 = this.GeneratePDF(Document);
            if (pd2 == null)
              continue;

            if (pd2.Pages.Count > 0)
            {
              foreach (PdfPageBase page in pd2.Pages)
              {
                SizeF defaultSize = page.Size;
                SizeF newSize = defaultSize;
                #region Create a PDF template from each page in the PDF document
                // The template captures the page content, so it can be drawn onto a new page of
                // Result.
                PdfTemplate template = page.CreateTemplate();

                // Compared with page.Size below to tell a page shown sideways from its stored
                // size.
                SizeF clientSize = page.GetClientSize();

                // Only a page turned a quarter gets its width and height swapped. For example, a 595x842
                // page rotated 90 degrees becomes an 842x595 target page. The landscape test by
                // itself does not change the size.
                if ( (clientSize.Width < clientSize.Height && defaultSize.Width > defaultSize.Height) // landscape
                     || page.Rotation != PdfPageRotateAngle.RotateAngle0) // has rotation
                {
                  if (page.Rotation == PdfPageRotateAngle.RotateAngle90 || page.Rotation == PdfPageRotateAngle.RotateAngle270)
                  {
                    newSize.Height = defaultSize.Width;
                    newSize.Width = defaultSize.Height;
                  }
                }
                #endregion

                // Add pages to the end result document
                page.Document.PageSettings.SetMargins(0);
                // The template is drawn at the origin at its natural size on a page of newSize. A
                // page rotated 180 degrees passes the test above but keeps its size.
                var a4Page = Result.Pages.Add(newSize, new PdfMargins(0f, 0f));
                a4Page.Canvas.DrawTemplate(template, new PointF(0, 0));
              }
            }
          }
          #endregion
          
          #region Generate details
          // Detail pages are appended straight after the invoice pages of this row.
          if (CheckBox_Accounting.Checked || CheckBox_Fields.Checked || CheckBox_History.Checked || CheckBox_Notes.Checked)
          {
            AppendDetails(Result, Item);
          }
          #endregion

          #region Generate attachments
          if(CheckBox_Attachments.Checked)
          {
            foreach(Document Document in Session.Documents.GetDocumentsInFolder((Guid)Item.Cells["id"].Value))
            {
              var pd2 = this.GeneratePDF(Document);
              if (pd2 == null)
                continue;

              if (pd2.Pages.Count > 0)
              {
                foreach (PdfPageBase page in pd2.Pages)
                {
                  // Attachment pages keep their own size, with no rotation test, and the template
                  // is stretched to page.Size.
                  SizeF clientSize = page.Size;

                  // Add pages to the end result document
                  page.Document.PageSettings.SetMargins(0);
                  // Inserting at Pages.Count appends the page at the end.
                  var newPage = Result.Pages.Insert(Result.Pages.Count, clientSize, new PdfMargins(0f));
                  newPage.Canvas.DrawTemplate(page.CreateTemplate(), new PointF(0, 0), page.Size);
                }
              }
            }
          }
          #endregion

          try { BeginInvoke(new Action(() => { ProgressBar.Value += 1; })); } catch { }

          // An abort returns before Tag is set and before the OK result is posted, so the caller
          // gets no OK.
          if (_abort)
            return;

          // Tag carries the row's DocId or id, which lets the caller name each document.
          Result.Tag = fileName;
          // After the hand-over, Result is a fresh empty document, so in this mode only Results
          // holds output.
          if (_multipleDocuments)
          {
            Results.Add(Result);
            Result = new PdfDocument();
          }
        }
        #endregion
      }

      _result = Result;
      _results = Results;

      // Close runs on the UI thread. That raises FormClosing and so Cancel, whose Join returns as
      // soon as this method has ended.
      try { BeginInvoke(new Action(() => { DialogResult = System.Windows.Forms.DialogResult.OK; Close(); })); }
      catch { }

    }
    catch(Exception ex)
    {
      // Any exception that escapes the export is shown as text. Nothing posts OK or Close in that
      // case, so the dialog stays open.
      MessageBox.Show(ex.ToString());
    }
  }

  /// <summary>
  /// Turns one stored document into a PdfDocument by its file extension. It returns null only when
  /// an exception escapes, and an empty document when the format is unknown or a PDF fails to load.
  /// </summary>
  private PdfDocument GeneratePDF(Document Document)
  {
    try
    {
      PdfDocument pdfDocument = new PdfDocument();
      Document.EnsureDownload();

      // The match is on the upper-cased extension, so ".jpg" matches ".JPG", but ".jpeg" or ".bmp"
      // fall through to the default case.
      string extension = Path.GetExtension(Document.LocalReadonlyFilePath).ToUpper();
      switch (extension)
      {
        case ".PDF":
          // Load errors are swallowed here. The document is returned empty and callers skip it
          // because it has no pages.
          try
          {
            pdfDocument.LoadFromFile(Document.LocalReadonlyFilePath);
          }
          catch (Spire.Pdf.Exceptions.PdfException)
          {
          }
          catch (System.Exception)
          {
          }
          break;
        case ".TIF":
        case ".TIFF":
        case ".JPG":
        case ".PNG":
          // Images are converted to a PDF in memory, saved to ms and loaded back into pdfDocument.
          using (MemoryStream ms = new MemoryStream())
          {
            // Read through the managed file API, which maps the program's "\" paths under Mono (libgdiplus does not).
            using (System.Drawing.Image I = System.Drawing.Image.FromStream(new MemoryStream(File.ReadAllBytes(Document.LocalReadonlyFilePath))))
            {
              using (var da = GeneratePDF(I))
              {
                da.SaveToStream(ms);
              }
            }
            // Rewinding is needed because SaveToStream leaves the position at the end.
            ms.Position = 0;
            pdfDocument.LoadFromStream(ms);
          }
          break;
        case ".TXT":
          // Text files are loaded through the HTML loader onto A4 pages, then copied into
          // pdfDocument by way of a stream.
          using (MemoryStream ms = new MemoryStream())
          {
            using (PdfDocument pd2 = new PdfDocument())
            {
              pd2.LoadFromHTML(Document.LocalReadonlyFilePath, true, true, false, new PdfPageSettings(PdfPageSize.A4));
              pd2.SaveToStream(ms);
            }
            ms.Position = 0;
            pdfDocument.LoadFromStream(ms);
          }
          break;
        case ".HTM":
        case ".HTML":
          {
            // HTML files are converted by the server API through GetPdfFromHtml.
            var ms = GetPdfFromHtml(Document.LocalReadonlyFilePath);
            ms.Position = 0;
            pdfDocument.LoadFromStream(ms);
          }
          break;
        // The format is unknown: the user is warned and an empty document is returned.
        default:
          // BeginInvoke is used because this runs on the worker thread and the message box must belong
          // to the UI thread. The worker does not wait, as the UI thread may be blocked in Join.
          BeginInvoke(new Action(() =>
          {
            MessageBox.Show(string.Format(CultureInfo.CurrentCulture, Session.Translate.GetText("UNKNOWN_FILEFORMAT"),
              Document.OrgFilename), Session.Configuration.SystemName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
          }));
          break;
      }

      return pdfDocument;
    }
    catch (Exception)
    {
      // Posted rather than shown directly, for the same reason as the unknown-format warning: the
      // worker must not wait on the UI thread.
      BeginInvoke(new Action(() =>
      {
        MessageBox.Show(string.Format(Session.Translate.GetText("FAILED_TO_CONVERT_FILE"),
          Document.OrgFilename), Session.Configuration.SystemName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }));
    }

    return null;
  }

  /// <summary>Generate PDF content from html file.</summary>
  static MemoryStream GetPdfFromHtml(string fileName)
  {
    // Sends the whole file text to the API and returns its PDF bytes. A null response gives an
    // empty stream.
    var html = File.ReadAllText(fileName);

    var response = Session.ApiClient.GetPdfFromHtml(html);
    if (response != null)
    {
      return new MemoryStream(response.FileData);
    }

    return new MemoryStream();
  }

  /// <summary>
  /// Builds a PDF with one A4 page per image frame over all frame dimensions, so a multi-page TIFF
  /// becomes a multi-page PDF.
  /// </summary>
  private static PdfDocument GeneratePDF(System.Drawing.Image Image)
  {
    PdfDocument pd2 = new PdfDocument();
    foreach (Guid guid in Image.FrameDimensionsList)
    {
      FrameDimension frame = new FrameDimension(guid);

      int max = Image.GetFrameCount(frame) - 1;
      for (var current = 0; current <= max; current++)
        using (MemoryStream ms = new MemoryStream())
        {
          // Each frame is saved as PNG and loaded again, so the page gets a standalone
          // single-frame image of the selected frame.
          Image.SelectActiveFrame(frame, current);
          Image.Save(ms, ImageFormat.Png);
          ms.Position = 0;

          using (System.Drawing.Image image = System.Drawing.Image.FromStream(ms))
          {
            PdfPageBase p;
            PdfImage i = PdfImage.FromImage(image);

            // Wider-than-tall frames get a landscape A4 page. Square and tall ones get the default
            // A4 page.
            if (i.PhysicalDimension.Width > i.PhysicalDimension.Height)
              p = pd2.Pages.Add(PdfPageSize.A4, new PdfMargins(0), PdfPageRotateAngle.RotateAngle0, PdfPageOrientation.Landscape);
            else
              p = pd2.Pages.Add(PdfPageSize.A4, new PdfMargins(0));


            // The larger ratio is the one that fits both sides. With a 1200x800 image and a client
            // area of 842x595, the ratios are 1.425 and 1.345, so the image is drawn at 842x561.4
            // with (595-561.4)/2 = 16.8 on top and bottom. A 100x50 image gets a ratio below 1 and
            // is scaled up.
            float widthFitRatio = i.PhysicalDimension.Width / p.Canvas.ClientSize.Width;
            float heightFitRatio = i.PhysicalDimension.Height / p.Canvas.ClientSize.Height;
            float fitRatio = Math.Max(widthFitRatio, heightFitRatio);
            float fitWidth = i.PhysicalDimension.Width / fitRatio;
            float fitHeight = i.PhysicalDimension.Height / fitRatio;

            // The fitted image is centred on both axes.
            p.Canvas.DrawImage(i, (p.Canvas.ClientSize.Width - fitWidth) / 2,
                (p.Canvas.ClientSize.Height - fitHeight) / 2, fitWidth, fitHeight);
          }
        }
    }

    return pd2;
  }

  /// <summary>
  /// Renders the chosen detail sections (fields, accounting, notes, history, in that order) into
  /// one temporary PDF and appends its pages to Document. Nothing is appended when every chosen
  /// section turns out empty.
  /// </summary>
  private void AppendDetails(PdfDocument Document, UltraGridRow Item)
  {
    if (Document == null)
      throw new ArgumentNullException("Document");
    if (Item == null)
      throw new ArgumentNullException("Item");

    using (var ms = new MemoryStream())
    {
      bool result = false;
      // The constructor argument is true for portrait, so the orientation choice sets the page
      // layout of the detail pages.
      using(var detailsPage = new DocumentUtils.Document((RadioButton_Portrait.Checked)))
      {
        // One variable serves all four sections. A TryGet method sets it only when it returns
        // true, and a table is appended only in that case, so an old table is never appended
        // again.
        PdfTable t = null;
        if (CheckBox_Fields.Checked && TryGetFields(Item, ref t))
        {
          detailsPage.Append(Session.Translate.GetText("FIELDS"));
          detailsPage.Append(t);
          result = true;
        }

        if (CheckBox_Accounting.Checked && TryGetAccounting(Item, ref t))
        {
          detailsPage.Append(Session.Translate.GetText("ACCOUNTING"));
          detailsPage.Append(t);
          result = true;
        }

        if (CheckBox_Notes.Checked && TryGetNotes(Item, ref t))
        {
          detailsPage.Append(Session.Translate.GetText("NOTES"));
          detailsPage.Append(t);
          result = true;
        }

        if (CheckBox_History.Checked && TryGetHistory(Item, ref t))
        {
          detailsPage.Append(Session.Translate.GetText("HISTORY"));
          detailsPage.Append(t);
          result = true;
        }

        // The details document is always saved, but it is copied into Document only when at least
        // one section was appended.
        detailsPage.Save(ms);
      }

      if (result)
      {
        ms.Position = 0;
        var details = new PdfDocument(ms);
        foreach (PdfPageBase page in details.Pages)
        {
          SizeF clientSize = page.Size;

          // Add pages to the end result document
          page.Document.PageSettings.SetMargins(0);
          // The details pages are appended at their own size with no margins.
          var newPage = Document.Pages.Insert(Document.Pages.Count, clientSize, new PdfMargins(0f));
          newPage.Canvas.DrawTemplate(page.CreateTemplate(), new PointF(0, 0));
        }
      }
    }
  }

  /// <summary>
  /// Builds the history table for one row: a header row plus one line per event with time,
  /// recipient, type and message. It returns false, and the section is left out, when there are no
  /// events.
  /// </summary>
  private static bool TryGetHistory(UltraGridRow Item, ref PdfTable Table)
  {
    if (Item == null)
      throw new ArgumentNullException("Item");

    DataRowCollection rows = Session.Flow.GetHistory((Guid)Item.Cells["Id"].Value).Tables[0].Rows;
    if (rows.Count < 1)
      return false;

    // Row 0 holds the translated headers, so the array has rows.Count + 1 rows. For 3 events it is
    // 4 by 4.
    String[,] strTable = new String[rows.Count + 1, 4];

    strTable[0, 0] = Session.Translate.GetText("DATETIME");
    strTable[0, 1] = Session.Translate.GetText("USERLOGIN");
    strTable[0, 2] = Session.Translate.GetText("TYPE");
    strTable[0, 3] = Session.Translate.GetText("MESSAGE");
    int i = 1;
    foreach (DataRow row in rows)
    {
      DateTime dateTime = Convert.ToDateTime(row["Dato"]);
      strTable[i, 0] = dateTime.ToShortDateString() + " " + dateTime.ToShortTimeString();
      HistoryEvent historyEvent = (HistoryEvent)row["EventId"];
      // Hasten events get an empty type cell. Every other event is translated through the key
      // "HISTORY_" plus the enum name.
      if (historyEvent != HistoryEvent.Hasten)
      {
        strTable[i, 2] = Session.Translate.GetText("HISTORY_" + historyEvent.ToString());
      } else
      {
        strTable[i, 2] = "";
      }
      strTable[i, 1] = row["Sent til"].ToString();
      strTable[i, 3] = row["Besked"].ToString();
      i++;
    }

    Table = new PdfTable();
    Table.DataSource = strTable;
    return true;
  }

  /// <summary>
  /// Builds the notes table: time, author and note text. It returns false when the row has no
  /// notes.
  /// </summary>
  private static bool TryGetNotes(UltraGridRow Item, ref PdfTable Table)
  {
    if (Item == null)
      throw new ArgumentNullException("Item");

    DataRowCollection rows = Session.Notes.Items((Guid)Item.Cells["Id"].Value).Tables[0].Rows;
    if (rows.Count < 1)
      return false;

    System.String[,] strTable = new System.String[rows.Count + 1, 3];

    strTable[0, 0] = Session.Translate.GetText("DATETIME");
    strTable[0, 1] = Session.Translate.GetText("NAME");
    strTable[0, 2] = Session.Translate.GetText("NOTE");
    int i = 1;
    foreach (System.Data.DataRow row in rows)
    {
      System.DateTime dateTime = Convert.ToDateTime(row["Oprettet"]);
      strTable[i, 0] = dateTime.ToShortDateString() + " " + dateTime.ToShortTimeString();
      // The author's display name is used when the login resolves to a user, otherwise the raw
      // stored login is shown.
      User u = Session.Users.GetByLoginOld(row["Bruger"].ToString());
      string t;
      if (u == null)
      {
        t = row["Bruger"].ToString();
      }
      else
      {
        t = u.DisplayName;
      }
      strTable[i, 1] = t;

      strTable[i, 2] = row["Note"].ToString();

      i++;
    }

    Table = new PdfTable();
    Table.DataSource = strTable;
    return true;
  }

  /// <summary>
  /// Builds the accounting table from the "Kontering" list profile. It runs the profile's SQL for
  /// this row and shows only the visible profile columns, ordered by DisplayIndex.
  /// </summary>
  private static bool TryGetAccounting(UltraGridRow Item, ref PdfTable Table)
  {
    if (Item == null)
      throw new ArgumentNullException("Item");

    ListProfile p = Session.ListProfiles.Item("Kontering");
    String SelectSQL = p.SelectSQL;
    // The whole SQL is lowercased, and then the lowercase placeholder is replaced with the row's
    // Guid.
    SelectSQL = SelectSQL.ToLower();
    SelectSQL = SelectSQL.Replace("$objectid$", ((Guid)Item.Cells["Id"].Value).ToString());
    DataRowCollection rows = Session.Invoices.ExecuteSQL(SelectSQL).Tables[0].Rows;
    if (rows.Count < 1)
      return false;

    // The sorted dictionary orders the visible columns by DisplayIndex. Two visible columns with
    // the same DisplayIndex make Add throw.
    var columns = new SortedDictionary<int, ListColumn>();
    foreach (ListColumn c in p.ListColumns)
    {
      if (c.Visible)
      {
        columns.Add(c.DisplayIndex, c);
      }
    }
    // Without visible columns the section is omitted even when the query returned rows.
    if (columns.Count < 1)
    {
      return false;
    }

    int i = 0;
    // Maps each upper-cased column name to its position in the table and its ListColumn, so query
    // columns are matched by name without regard to case.
    var columnIndex = new Dictionary<string, KeyValuePair<int, ListColumn>>();
    var strTable = new String[rows.Count + 1, columns.Count];
    foreach (ListColumn c in columns.Values)
    {
      strTable[0, i] = Session.Translate.GetColumnText(p.Name, c.ColumnName, c.Caption);
      columnIndex.Add(c.ColumnName.ToUpperInvariant(), new KeyValuePair<int, ListColumn>(i, c));
      i++;
    }

    // Data starts at row 1 because row 0 holds the headers.
    i = 1;
    foreach (DataRow Row in rows)
    {
      foreach (DataColumn c in Row.Table.Columns)
      {
        KeyValuePair<int, ListColumn> ci = new KeyValuePair<int, ListColumn>();
        // Get our column by name (Do not use DisplayIndex)
        if (columnIndex.TryGetValue(c.ColumnName.ToUpperInvariant(), out ci))
        {
          // Values that implement IFormattable use the column's Formatting string in the current
          // culture. A decimal 1234.5 with "N2" gives "1,234.50" in en-US. Other values use
          // ToString.
          var v = Row[c.ColumnName] as System.IFormattable;
          if (v == null)
            strTable[i, ci.Key] = Row[c.ColumnName].ToString();
          else
            strTable[i, ci.Key] = v.ToString (ci.Value.Formatting, CultureInfo.CurrentCulture);
        }
      }
      i++;
    }

    Table = new PdfTable();
    Table.DataSource = strTable;
    // Decimal columns are right-aligned so the figures line up.
    foreach (KeyValuePair<int, ListColumn> c in columnIndex.Values)
    {
      if (c.Value.ColumnDataType == ListColumnDataType.Decimal)
      {
        Table.Columns[c.Key].StringFormat = new PdfStringFormat(PdfTextAlignment.Right);
      }
    }
    return true;
  }

  /// <summary>
  /// Builds a name/value table from the edit fields of the current tree view. Fields marked
  /// ShowInFieldList are kept, and template fields also need the AllowTemplates setting. It returns
  /// false when no field remains.
  /// </summary>
  private static bool TryGetFields(UltraGridRow Item, ref PdfTable Table)
  {
    if (Item == null)
      throw new ArgumentNullException("Item");

    List<InvoiceField> li = new List<InvoiceField>();
    foreach (InvoiceField f in Session.Invoices.GetInvoiceEditFields(Session.Invoices.CurrentTreeItem.ViewName))
    {
      if (!f.ShowInFieldList)
        continue;

      if (f.ColumnType == enumColumnType.CBOTEMPL && Session.Configuration.GetKeyValue("AllowTemplates") != "1")
        continue;

      li.Add(f);
    }
    if (li.Count < 1)
      return false;

    String[,] strTable = new String[li.Count + 1, 2];

    strTable[0, 0] = Session.Translate.GetText("NAME");
    strTable[0, 1] = Session.Translate.GetText("VALUE");

    int i = 1;
    foreach (InvoiceField c in li)
    {
      // A DBNull value leaves the value cell empty.
      object o = Item.Cells[c.ColumnName].Value;
      string t = "";
      if (!o.Equals(DBNull.Value))
      {
        #region Translate value to text
        switch (c.ColumnType)
        {
          // Values that parse as a boolean show the translated YES or NO. Anything else is shown
          // as stored.
          case enumColumnType.BIT:
            bool b;
            if (bool.TryParse(o.ToString(), out b))
            {
              t = b ? Session.Translate.GetText("YES") : Session.Translate.GetText("NO");
            }
            else
            {
              t = o.ToString();
            }
            break;
          // The Guid is replaced by the matching step flow profile name, or shown raw when none
          // matches. An empty Guid leaves the cell empty.
          case enumColumnType.CBOFLOW:
            Guid id = new Guid(o.ToString());
            if (id != Guid.Empty)
            {
              bool found = false;
              foreach (StepflowProfile sp in Session.Flow.GetStepFlowProfiles())
              {
                if (sp.Id.Equals(id))
                {
                  t = sp.Name;
                  found = true;
                  break;
                }
              }
              if (!found)
              {
                t = o.ToString();
              }
            }
            break;
          // Same lookup as for flows, against the accounting templates.
          case enumColumnType.CBOTEMPL:
            Guid id2 = new Guid(o.ToString());
            if (id2 != Guid.Empty)
            {
              bool found = false;
              BFOnline.AccountingTemplate.Library.AccountingTemplatesClass atc = new BFOnline.AccountingTemplate.Library.AccountingTemplatesClass(Session, false);
              foreach (AccountingTemplate at in atc.GetAccountingTemplates())
              {
                if (at.id.Equals(id2))
                {
                  t = at.Name;
                  found = true;
                  break;
                }
              }
              if (!found)
              {
                t = o.ToString();
              }
            }
            break;
          // Dates use the short date pattern "d" of the current culture. Values that do not parse
          // are shown as stored.
          case enumColumnType.DATO:
            DateTime d;
            if (DateTime.TryParse(o.ToString(), out d))
            {
              t = d.ToString("d");
            }
            else
            {
              t = o.ToString();
            }
            break;
          // "N" uses the culture's grouping and default decimals, so 1234.5 becomes "1,234.50" in
          // en-US.
          case enumColumnType.NUMERIC:
            double n;
            if (double.TryParse(o.ToString(), out n))
            {
              t = n.ToString("N");
            }
            else
            {
              t = o.ToString();
            }
            break;
          default:
            t = o.ToString();
            break;
        }
        #endregion
      }
      // The label is translated through the field's translator profile, with c.Label passed in as
      // well.
      strTable[i, 0] = Session.Translate.GetColumnText(c.ColumnTranslatorProfile, c.ColumnName, c.Label);
      strTable[i, 1] = t;

      i++;
    }

    Table = new PdfTable();
    Table.DataSource = strTable;
    return true;
  }

  /// <summary>
  /// Locks the options, saves the choices and starts the export. Because the button is disabled
  /// first, the thread cannot be started twice.
  /// </summary>
  private void Button_OK_Click(object sender, System.EventArgs e)
  {
    Button_OK.Enabled = false;
    TableLayoutPanel_Options.Enabled = false;
    // The worker steps the bar once per row, so the maximum is the row count. A single row shows
    // no bar.
    ProgressBar.Maximum = Items.Count;
    ProgressBar.Visible = Items.Count > 1;

    // The choices are saved under the same keys the constructor reads, so the next dialog starts
    // with them.
    Session.UserSettings.SetValue("EXPORT_ACCOUNTING", (CheckBox_Accounting.Checked ? "1" : "0"), false);
    Session.UserSettings.SetValue("EXPORT_ATTACHMENTS", (CheckBox_Attachments.Checked ? "1" : "0"), false);
    Session.UserSettings.SetValue("EXPORT_FIELDS", (CheckBox_Fields.Checked ? "1" : "0"), false);
    Session.UserSettings.SetValue("EXPORT_HISTORY", (CheckBox_History.Checked ? "1" : "0"), false);
    Session.UserSettings.SetValue("EXPORT_NOTES", (CheckBox_Notes.Checked ? "1" : "0"), false);
    Session.UserSettings.SetValue("EXPORT_ORIENTATION", RadioButton_Landscape.Checked ? "1" : "0", false);
    if(_allowZipExport)
    {
      Session.UserSettings.SetValue("EXPORT_FORMAT", Radiobutton_Zipped.Checked ? "1" : "0", false);
    }

    // As a foreground thread, the worker keeps the process alive until it ends. It runs in a
    // single-threaded apartment.
    Background.IsBackground = false;
    Background.SetApartmentState(System.Threading.ApartmentState.STA);
    Background.Start();
  }

  private void Button_Cancel_Click(object sender, System.EventArgs e)
  {
    Cancel();
  }

  private void FrmExport_FormClosing(object sender, FormClosingEventArgs e)
  {
    Cancel();
  }

  /// <summary>
  /// Stops the export and blocks the UI thread until the worker has finished its current row. This
  /// can run twice, from the Cancel button and then from FormClosing. The second time the flag is
  /// already set and Join returns at once.
  /// </summary>
  private void Cancel()
  {
    _abort = true;
    ControlBox = false;
    Enabled = false;
    // An unstarted thread cannot be joined, so closing the dialog before OK skips the wait.
    if (Background.ThreadState != System.Threading.ThreadState.Unstarted)
      Background.Join();
  }
  #endregion
}
