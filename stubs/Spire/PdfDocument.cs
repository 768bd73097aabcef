// Stand-in for Spire.Pdf's document model (PdfDocument, its pages and page settings), written from
// the export's calls (001 frmExport, Export/Document; 011 ctrlDataList). It hands on to PDFsharp:
// a document is a PDFsharp document, a page a PDFsharp page. PDFsharp saves a document only once, so
// saving writes the bytes and opens them again; the page objects stay valid.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Pdf.IO;
using Spire.Pdf.Exceptions;
using Spire.Pdf.Graphics;
using Sharp = PdfSharp.Pdf;

namespace Spire.Pdf
{
  public enum FileFormat { PDF }

  public enum PdfCompressionLevel { None, Normal, Best }

  public enum PdfPageRotateAngle { RotateAngle0, RotateAngle90, RotateAngle180, RotateAngle270 }

  public enum PdfPageOrientation { Portrait, Landscape }

  /// <summary>Page sizes in points.</summary>
  public static class PdfPageSize
  {
    public static readonly SizeF A4 = new SizeF(595f, 842f);
  }

  /// <summary>Page margins in points.</summary>
  public class PdfMargins
  {
    public PdfMargins() { }
    public PdfMargins(float margin) : this(margin, margin) { }
    public PdfMargins(float leftRight, float topBottom)
    {
      Left = Right = leftRight;
      Top = Bottom = topBottom;
    }
    public float Left { get; set; }
    public float Top { get; set; }
    public float Right { get; set; }
    public float Bottom { get; set; }
  }

  public class PdfPageSettings
  {
    public PdfPageSettings() : this(PdfPageSize.A4) { }
    public PdfPageSettings(SizeF size) { Size = size; }
    public SizeF Size { get; set; }
    public PdfMargins Margins { get; set; } = new PdfMargins(40f);
    public void SetMargins(float margin) { Margins = new PdfMargins(margin); }
  }

  public class PdfDocument : IDisposable
  {
    Sharp.PdfDocument _inner = new Sharp.PdfDocument();
    // The bytes of the document as it stands; null once it has changed since they were written.
    byte[] _saved;

    public PdfDocument() { Pages = new PdfPageCollection(this); }
    public PdfDocument(Stream stream) : this() { LoadFromStream(stream); }

    public PdfPageCollection Pages { get; }
    public PdfPageSettings PageSettings { get; } = new PdfPageSettings();
    public PdfCompressionLevel CompressionLevel { get; set; } = PdfCompressionLevel.Normal;
    public object Tag { get; set; }

    internal Sharp.PdfDocument Inner { get { return _inner; } }
    internal void Changed() { _saved = null; }

    public void LoadFromFile(string fileName)
    {
      using (var stream = File.OpenRead(fileName))
        LoadFromStream(stream);
    }

    public void LoadFromStream(Stream stream)
    {
      var ms = new MemoryStream();
      stream.CopyTo(ms);
      Pages.Clear();
      Open(ms.ToArray());
    }

    /// <summary>Lays a text file out in lines on pages of the given size.</summary>
    public void LoadFromHTML(string fileName, bool javaScript, bool links, bool pageBreaks, PdfPageSettings settings)
    {
      // The javaScript, links and pageBreaks arguments are ignored in this stub: the file's text,
      // markup included, is wrapped into 10-point lines and drawn top to bottom, with a new page
      // started when the next line would pass the client height, whereas Spire.Pdf renders the
      // HTML itself.
      var font = new PdfTrueTypeFont(new Font(FontFamily.GenericSansSerif, 10f), true);
      float width = settings.Size.Width - settings.Margins.Left - settings.Margins.Right;
      float height = font.LineHeight;
      PdfPageBase page = null;
      float y = 0f;
      foreach (string line in font.Wrap(File.ReadAllText(fileName), width))
      {
        if (page == null || y + height > page.Canvas.ClientSize.Height)
        {
          page = Pages.Add(settings.Size, settings.Margins);
          y = 0f;
        }
        page.Canvas.DrawString(line, font, PdfBrushes.Black, 0f, y);
        y += height;
      }
    }

    public void SaveToStream(Stream stream) { SaveToStream(stream, FileFormat.PDF); }

    public void SaveToStream(Stream stream, FileFormat format)
    {
      byte[] bytes = Snapshot();
      stream.Write(bytes, 0, bytes.Length);
    }

    public void SaveToFile(string fileName) { File.WriteAllBytes(fileName, Snapshot()); }

    public void Dispose() { Pages.CloseCanvases(); }

    /// <summary>Writes the document and opens the written bytes again, so that it can go on changing.</summary>
    internal byte[] Snapshot()
    {
      if (_saved != null)
        return _saved;
      Pages.CloseCanvases();
      byte[] bytes;
      if (_inner.PageCount == 0)
        bytes = EmptyPdf();
      else
      {
        // Only Best changes how PDFsharp writes here; None and Normal both keep PDFsharp's own
        // settings, whereas Spire.Pdf sets compression from each level.
        if (CompressionLevel == PdfCompressionLevel.Best)
        {
          _inner.Options.CompressContentStreams = true;
          _inner.Options.FlateEncodeMode = Sharp.PdfFlateEncodeMode.BestCompression;
        }
        var ms = new MemoryStream();
        _inner.Save(ms, false);
        bytes = ms.ToArray();
      }
      Open(bytes);
      return bytes;
    }

    void Open(byte[] bytes)
    {
      try
      {
        _inner = PdfReader.Open(new MemoryStream(bytes), Sharp.IO.PdfDocumentOpenMode.Modify);
      }
      catch (Exception ex)
      {
        throw new PdfException(ex.Message, ex);
      }
      _saved = bytes;
      Pages.Rebind();
    }

    /// <summary>PDFsharp writes no document without pages; this one has an empty page tree.</summary>
    static byte[] EmptyPdf()
    {
      string pdf = "%PDF-1.4\n1 0 obj\n<</Type/Catalog/Pages 2 0 R>>\nendobj\n";
      int pages = pdf.Length;
      pdf += "2 0 obj\n<</Type/Pages/Kids[]/Count 0>>\nendobj\n";
      int xref = pdf.Length;
      pdf += string.Format("xref\n0 3\n0000000000 65535 f \n{0:D10} 00000 n \n{1:D10} 00000 n \ntrailer\n<</Size 3/Root 1 0 R>>\nstartxref\n{2}\n%%EOF\n", 9, pages, xref);
      return Encoding.ASCII.GetBytes(pdf);
    }
  }

  public class PdfPageCollection : IEnumerable<PdfPageBase>
  {
    readonly PdfDocument _document;
    readonly List<PdfPageBase> _pages = new List<PdfPageBase>();

    internal PdfPageCollection(PdfDocument document) { _document = document; }

    public int Count { get { return _pages.Count; } }
    public PdfPageBase this[int index] { get { return _pages[index]; } }

    public PdfPageBase Add(SizeF size, PdfMargins margins)
    {
      return Insert(Count, size, margins, PdfPageRotateAngle.RotateAngle0, false);
    }

    public PdfPageBase Add(SizeF size, PdfMargins margins, PdfPageRotateAngle rotation, PdfPageOrientation orientation)
    {
      return Insert(Count, size, margins, rotation, orientation == PdfPageOrientation.Landscape);
    }

    public PdfPageBase Insert(int index, SizeF size, PdfMargins margins)
    {
      return Insert(index, size, margins, PdfPageRotateAngle.RotateAngle0, false);
    }

    PdfPageBase Insert(int index, SizeF size, PdfMargins margins, PdfPageRotateAngle rotation, bool landscape)
    {
      if (landscape && size.Width < size.Height)
        size = new SizeF(size.Height, size.Width);
      Sharp.PdfPage inner = _document.Inner.Pages.Insert(index);
      inner.MediaBox = new Sharp.PdfRectangle(new XPoint(0, 0), new XPoint(size.Width, size.Height));
      inner.Rotate = (int)rotation * 90;
      var page = new PdfPageBase(_document, inner, margins ?? new PdfMargins());
      _pages.Insert(index, page);
      _document.Changed();
      return page;
    }

    public int IndexOf(PdfPageBase page) { return _pages.IndexOf(page); }

    internal void Clear() { CloseCanvases(); _pages.Clear(); }

    internal void CloseCanvases()
    {
      foreach (PdfPageBase page in _pages)
        page.CloseCanvas();
    }

    /// <summary>Points the pages at the document's PDFsharp pages after it was opened.</summary>
    internal void Rebind()
    {
      Sharp.PdfPages inner = _document.Inner.Pages;
      for (int i = 0; i < inner.Count; i++)
      {
        if (i < _pages.Count)
          _pages[i].Inner = inner[i];
        else
          _pages.Add(new PdfPageBase(_document, inner[i], new PdfMargins()));
      }
    }

    public IEnumerator<PdfPageBase> GetEnumerator() { return _pages.GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }

  public class PdfPageBase
  {
    PdfCanvas _canvas;

    internal PdfPageBase(PdfDocument document, Sharp.PdfPage inner, PdfMargins margins)
    {
      Document = document;
      Inner = inner;
      Margins = margins;
    }

    internal Sharp.PdfPage Inner { get; set; }
    internal PdfMargins Margins { get; }

    public PdfDocument Document { get; }

    public SizeF Size
    {
      get { return new SizeF((float)Inner.MediaBox.Width, (float)Inner.MediaBox.Height); }
    }

    public PdfPageRotateAngle Rotation
    {
      get { return (PdfPageRotateAngle)(((Inner.Rotate % 360 + 360) % 360) / 90); }
    }

    public PdfCanvas Canvas
    {
      get { return _canvas ?? (_canvas = new PdfCanvas(this)); }
    }

    public SizeF GetClientSize()
    {
      SizeF size = Size;
      return new SizeF(size.Width - Margins.Left - Margins.Right, size.Height - Margins.Top - Margins.Bottom);
    }

    /// <summary>The page as it stands, to be drawn on another page.</summary>
    public PdfTemplate CreateTemplate()
    {
      return new PdfTemplate(Document.Snapshot(), Document.Pages.IndexOf(this) + 1, Size, (int)Rotation * 90);
    }

    internal void CloseCanvas() { _canvas?.Close(); }
  }
}

namespace Spire.Pdf.Exceptions
{
  public class PdfException : Exception
  {
    public PdfException(string message, Exception inner) : base(message, inner) { }
  }
}
