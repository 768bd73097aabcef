// Stand-in for Spire.Pdf.Graphics (canvas, fonts, pens, brushes, images, templates, units, layout),
// written from the export's calls. It hands on to PDFsharp's XGraphics. Text is set in the fonts that
// ship with PDFsharp, so no system font is needed.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using Spire.Pdf;
using Sharp = PdfSharp.Pdf;

namespace Spire.Pdf.Graphics
{
  /// <summary>
  /// Fonts, images and templates become PDFsharp objects only when drawn. Every font name resolves
  /// to the same faces that come with PDFsharp, so text does not appear in the font it names,
  /// unlike Spire, which uses the named TrueType font.
  /// </summary>
  public enum PdfGraphicsUnit { Centimeter, Pixel, Point }

  public class PdfUnitConvertor
  {
    static float Points(PdfGraphicsUnit unit)
    {
      switch (unit)
      {
        case PdfGraphicsUnit.Centimeter: return 72f / 2.54f;
        case PdfGraphicsUnit.Pixel: return 72f / 96f;
        default: return 1f;
      }
    }

    public float ConvertUnits(float value, PdfGraphicsUnit from, PdfGraphicsUnit to)
    {
      return value * Points(from) / Points(to);
    }

    public float ConvertFromPixels(float value, PdfGraphicsUnit to)
    {
      return ConvertUnits(value, PdfGraphicsUnit.Pixel, to);
    }
  }

  public struct PdfRGBColor
  {
    public PdfRGBColor(byte r, byte g, byte b) { R = r; G = g; B = b; }
    public byte R { get; }
    public byte G { get; }
    public byte B { get; }
    internal XColor X { get { return XColor.FromArgb(R, G, B); } }
  }

  public class PdfPen
  {
    public PdfPen(PdfRGBColor color, float width) { X = new XPen(color.X, width); }
    internal XPen X { get; }
  }

  public abstract class PdfBrush
  {
    internal XBrush X { get; set; }
  }

  public class PdfSolidBrush : PdfBrush
  {
    public PdfSolidBrush(PdfRGBColor color) { X = new XSolidBrush(color.X); }
  }

  public static class PdfBrushes
  {
    public static PdfBrush Black { get { return new PdfSolidBrush(new PdfRGBColor(0, 0, 0)); } }
  }

  /// <summary>
  /// Spire also has a Justify alignment, which this stub lacks.
  /// </summary>
  public enum PdfTextAlignment { Left, Right, Center }

  public class PdfStringFormat
  {
    public PdfStringFormat(PdfTextAlignment alignment) { Alignment = alignment; }
    public PdfTextAlignment Alignment { get; set; }
  }

  public class PdfTrueTypeFont
  {
    static readonly object Gate = new object();
    static XGraphics _measure;

    public PdfTrueTypeFont(Font font, bool unicode)
    {
      PackageFonts.Register();
      // Italic has no face of its own in this stub: the resolver below has PDFsharp slant the
      // regular or bold face.
      var style = (font.Bold ? XFontStyleEx.Bold : XFontStyleEx.Regular) | (font.Italic ? XFontStyleEx.Italic : XFontStyleEx.Regular);
      X = new XFont(font.Name, font.SizeInPoints, style, new XPdfFontOptions(unicode ? PdfSharp.Pdf.PdfFontEncoding.Unicode : PdfSharp.Pdf.PdfFontEncoding.WinAnsi));
    }

    internal XFont X { get; }
    internal float LineHeight { get { return (float)X.GetHeight(); } }

    public SizeF MeasureString(string text)
    {
      lock (Gate)
      {
        if (_measure == null)
          _measure = XGraphics.CreateMeasureContext(new XSize(10000, 10000), XGraphicsUnit.Point, XPageDirection.Downwards);
        XSize size = _measure.MeasureString(text ?? "", X);
        return new SizeF((float)size.Width, Math.Max((float)size.Height, LineHeight));
      }
    }

    /// <summary>Breaks text into lines no wider than width, at spaces, or inside a word too long for a line.</summary>
    internal List<string> Wrap(string text, float width)
    {
      var lines = new List<string>();
      foreach (string paragraph in (text ?? "").Replace("\r\n", "\n").Split('\n'))
      {
        string line = "";
        foreach (string word in paragraph.Split(' '))
        {
          string next = line.Length == 0 ? word : line + " " + word;
          if (MeasureString(next).Width <= width)
          {
            line = next;
            continue;
          }
          if (line.Length > 0)
            lines.Add(line);
          line = word;
          while (line.Length > 1 && MeasureString(line).Width > width)
          {
            int n = line.Length - 1;
            while (n > 1 && MeasureString(line.Substring(0, n)).Width > width)
              n--;
            lines.Add(line.Substring(0, n));
            line = line.Substring(n);
          }
        }
        lines.Add(line);
      }
      return lines;
    }
  }

  /// <summary>Gives PDFsharp the regular and bold faces that ship inside its package.</summary>
  class PackageFonts : IFontResolver
  {
    static readonly object Gate = new object();

    internal static void Register()
    {
      lock (Gate)
        if (GlobalFontSettings.FontResolver == null)
          GlobalFontSettings.FontResolver = new PackageFonts();
    }

    /// <summary>
    /// The family name is ignored, and only bold picks a different face, so every font shares these
    /// two faces.
    /// </summary>
    public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
    {
      return new FontResolverInfo(bold ? "Bold" : "Regular", false, italic);
    }

    public byte[] GetFont(string faceName)
    {
      return faceName == "Bold" ? PdfSharp.WPFonts.FontDataHelper.SegoeWPBold : PdfSharp.WPFonts.FontDataHelper.SegoeWP;
    }
  }

  public class PdfImage
  {
    byte[] _png;

    public static PdfImage FromImage(Image image)
    {
      var ms = new MemoryStream();
      image.Save(ms, ImageFormat.Png);
      return new PdfImage
      {
        _png = ms.ToArray(),
        PhysicalDimension = new SizeF(image.Width * 72f / image.HorizontalResolution, image.Height * 72f / image.VerticalResolution)
      };
    }

    /// <summary>Size in points.</summary>
    public SizeF PhysicalDimension { get; private set; }

    internal XImage X() { return XImage.FromStream(new MemoryStream(_png)); }
  }

  /// <summary>One page of a written document as a viewer shows it, turned by its rotation, to be
  /// drawn on another page.</summary>
  public class PdfTemplate
  {
    readonly byte[] _pdf;
    readonly int _pageNumber;

    internal PdfTemplate(byte[] pdf, int pageNumber, SizeF size, int rotation)
    {
      _pdf = pdf;
      _pageNumber = pageNumber;
      Rotation = rotation;
      Size = rotation % 180 == 0 ? size : new SizeF(size.Height, size.Width);
    }

    public SizeF Size { get; }
    internal int Rotation { get; }

    /// <summary>The page's content, unturned: the canvas turns it.</summary>
    internal XPdfForm Form()
    {
      byte[] pdf = _pdf;
      if (Rotation != 0)
      {
        Sharp.PdfDocument source = PdfSharp.Pdf.IO.PdfReader.Open(new MemoryStream(_pdf), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify);
        source.Pages[_pageNumber - 1].Rotate = 0;
        var ms = new MemoryStream();
        source.Save(ms, false);
        pdf = ms.ToArray();
      }
      XPdfForm form = XPdfForm.FromStream(new MemoryStream(pdf));
      form.PageNumber = _pageNumber;
      return form;
    }
  }

  /// <summary>Draws on a page's client area: its origin is the top-left corner inside the margins.</summary>
  public class PdfCanvas
  {
    readonly PdfPageBase _page;
    XGraphics _graphics;

    internal PdfCanvas(PdfPageBase page) { _page = page; }

    public SizeF ClientSize { get { return _page.GetClientSize(); } }

    XGraphics G
    {
      get
      {
        if (_graphics == null)
        {
          _graphics = XGraphics.FromPdfPage(_page.Inner, XGraphicsPdfPageOptions.Append);
          // A page turned upside down is drawn on upside down, so that it shows upright.
          if (_page.Rotation == PdfPageRotateAngle.RotateAngle180)
          {
            _graphics.TranslateTransform(_page.Size.Width, _page.Size.Height);
            _graphics.RotateTransform(180);
          }
          _graphics.TranslateTransform(_page.Margins.Left, _page.Margins.Top);
        }
        _page.Document.Changed();
        return _graphics;
      }
    }

    internal void Close()
    {
      _graphics?.Dispose();
      _graphics = null;
    }

    public void DrawString(string text, PdfTrueTypeFont font, PdfBrush brush, float x, float y)
    {
      G.DrawString(text ?? "", font.X, brush.X, x, y, XStringFormats.TopLeft);
    }

    public void DrawImage(PdfImage image, float x, float y, float width, float height)
    {
      G.DrawImage(image.X(), x, y, width, height);
    }

    public void DrawTemplate(PdfTemplate template, PointF location)
    {
      DrawTemplate(template, location, template.Size);
    }

    public void DrawTemplate(PdfTemplate template, PointF location, SizeF size)
    {
      XGraphicsState state = G.Save();
      double width = size.Width, height = size.Height;
      G.TranslateTransform(location.X, location.Y);
      // The content is turned clockwise by the page's rotation, as a viewer turns the page.
      switch (template.Rotation)
      {
        case 90:
          G.TranslateTransform(width, 0);
          G.RotateTransform(90);
          (width, height) = (height, width);
          break;
        case 180:
          G.TranslateTransform(width, height);
          G.RotateTransform(180);
          break;
        case 270:
          G.TranslateTransform(0, height);
          G.RotateTransform(270);
          (width, height) = (height, width);
          break;
      }
      G.DrawImage(template.Form(), 0, 0, width, height);
      G.Restore(state);
    }

    internal void DrawRectangle(PdfPen pen, PdfBrush brush, RectangleF r)
    {
      if (brush != null)
        G.DrawRectangle(brush.X, r.X, r.Y, r.Width, r.Height);
      if (pen != null)
        G.DrawRectangle(pen.X, r.X, r.Y, r.Width, r.Height);
    }
  }

  public enum PdfLayoutBreakType { FitPage, FitElement }

  public enum PdfLayoutType { OnePage, Paginate }

  public class PdfTextLayout
  {
    public PdfLayoutBreakType Break { get; set; }
    public PdfLayoutType Layout { get; set; } = PdfLayoutType.OnePage;
  }

  public class PdfLayoutResult
  {
    internal PdfLayoutResult(PdfPageBase page, RectangleF bounds)
    {
      Page = page;
      Bounds = bounds;
    }

    public PdfPageBase Page { get; }
    public RectangleF Bounds { get; }
  }
}
