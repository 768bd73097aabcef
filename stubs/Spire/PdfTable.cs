// Stand-in for Spire.Pdf.Tables (PdfTable and its style), written from the export's calls: a table
// over a string[,] whose first rows may be a header, drawn across the page's client width with its
// text wrapped in the cells, going on to new pages when the layout paginates.
using System;
using System.Collections.Generic;
using System.Drawing;
using Spire.Pdf.Graphics;

namespace Spire.Pdf.Tables
{
  public enum PdfHeaderSource { ColumnCaptions, Rows }

  public class PdfCellStyle
  {
    public PdfPen BorderPen { get; set; }
    public PdfTrueTypeFont Font { get; set; }
    public PdfBrush BackgroundBrush { get; set; }
  }

  public class PdfTableStyle
  {
    public PdfPen BorderPen { get; set; }
    public float CellPadding { get; set; }
    public PdfCellStyle DefaultStyle { get; set; } = new PdfCellStyle();
    public PdfCellStyle HeaderStyle { get; set; } = new PdfCellStyle();
    public int HeaderRowCount { get; set; }
    public PdfHeaderSource HeaderSource { get; set; }
    public bool ShowHeader { get; set; }
  }

  public class PdfColumn
  {
    public PdfStringFormat StringFormat { get; set; }
  }

  public class PdfColumnCollection
  {
    readonly List<PdfColumn> _columns = new List<PdfColumn>();

    internal PdfColumnCollection(int count)
    {
      for (int i = 0; i < count; i++)
        _columns.Add(new PdfColumn());
    }

    public int Count { get { return _columns.Count; } }
    public PdfColumn this[int index] { get { return _columns[index]; } }
  }

  public class PdfTable
  {
    string[,] _data = new string[0, 0];

    /// <summary>A string[,]: rows by columns.</summary>
    public object DataSource
    {
      get { return _data; }
      set
      {
        // Only a string[,] is taken here, and any other source throws InvalidCastException,
        // whereas Spire.Pdf's table also binds other sources such as a DataTable; null gives an
        // empty table with no columns.
        _data = (string[,])value ?? new string[0, 0];
        Columns = new PdfColumnCollection(_data.GetLength(1));
      }
    }

    public PdfColumnCollection Columns { get; private set; } = new PdfColumnCollection(0);
    public PdfTableStyle Style { get; } = new PdfTableStyle();

    public PdfLayoutResult Draw(PdfPageBase page, PointF location, PdfTextLayout layout)
    {
      int rows = _data.GetLength(0), cols = _data.GetLength(1);
      // With ColumnCaptions this stub draws no header at all, whereas Spire.Pdf takes the header
      // from the source's column names.
      int headers = Style.HeaderSource == PdfHeaderSource.Rows ? Math.Min(Style.HeaderRowCount, rows) : 0;
      float pad = Style.CellPadding;
      float width = page.Canvas.ClientSize.Width - location.X;

      // Each column gets a share of the width in proportion to its widest text.
      var natural = new float[cols];
      float total = 0f;
      for (int c = 0; c < cols; c++)
      {
        for (int r = 0; r < rows; r++)
          natural[c] = Math.Max(natural[c], Font(r, headers).MeasureString(_data[r, c]).Width);
        natural[c] += 2 * pad + 1f;
        total += natural[c];
      }
      var widths = new float[cols];
      for (int c = 0; c < cols; c++)
        widths[c] = natural[c] * width / total;

      var lines = new List<string>[rows, cols];
      var heights = new float[rows];
      for (int r = 0; r < rows; r++)
        for (int c = 0; c < cols; c++)
        {
          PdfTrueTypeFont font = Font(r, headers);
          lines[r, c] = font.Wrap(_data[r, c], widths[c] - 2 * pad);
          heights[r] = Math.Max(heights[r], lines[r, c].Count * font.LineHeight + 2 * pad);
        }

      float top = location.Y, y = top;
      for (int r = 0; r < rows; r++)
      {
        if (y + heights[r] > page.Canvas.ClientSize.Height && y > top)
        {
          if (layout == null || layout.Layout != PdfLayoutType.Paginate)
            break;
          Outline(page, location.X, top, width, y - top);
          page = page.Document.Pages.Add(page.Size, page.Margins);
          top = y = 0f;
          if (r >= headers && Style.ShowHeader)
            for (int h = 0; h < headers; h++)
              y = DrawRow(page, h, headers, location.X, y, widths, heights[h], lines);
        }
        y = DrawRow(page, r, headers, location.X, y, widths, heights[r], lines);
      }
      Outline(page, location.X, top, width, y - top);
      return new PdfLayoutResult(page, new RectangleF(location.X, top, width, y - top));
    }

    PdfTrueTypeFont Font(int row, int headers)
    {
      PdfTrueTypeFont font = row < headers ? Style.HeaderStyle.Font ?? Style.DefaultStyle.Font : Style.DefaultStyle.Font;
      return font ?? (Style.DefaultStyle.Font = new PdfTrueTypeFont(new Font(FontFamily.GenericSansSerif, 9f), true));
    }

    float DrawRow(PdfPageBase page, int r, int headers, float x, float y, float[] widths, float height, List<string>[,] lines)
    {
      PdfCellStyle style = r < headers ? Style.HeaderStyle : Style.DefaultStyle;
      PdfTrueTypeFont font = Font(r, headers);
      for (int c = 0; c < widths.Length; c++)
      {
        page.Canvas.DrawRectangle(style.BorderPen ?? Style.DefaultStyle.BorderPen, style.BackgroundBrush, new RectangleF(x, y, widths[c], height));
        PdfTextAlignment alignment = Columns[c].StringFormat?.Alignment ?? PdfTextAlignment.Left;
        float ly = y + Style.CellPadding;
        foreach (string line in lines[r, c])
        {
          float free = widths[c] - 2 * Style.CellPadding - font.MeasureString(line).Width;
          float lx = x + Style.CellPadding + (alignment == PdfTextAlignment.Right ? free : alignment == PdfTextAlignment.Center ? free / 2 : 0f);
          page.Canvas.DrawString(line, font, PdfBrushes.Black, lx, ly);
          ly += font.LineHeight;
        }
        x += widths[c];
      }
      return y + height;
    }

    void Outline(PdfPageBase page, float x, float y, float width, float height)
    {
      if (Style.BorderPen != null && height > 0)
        page.Canvas.DrawRectangle(Style.BorderPen, null, new RectangleF(x, y, width, height));
    }
  }
}
