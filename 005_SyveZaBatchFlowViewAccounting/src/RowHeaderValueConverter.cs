/*
 * Shows whether a grid row's accounting line has a file attached. It asks the API client for the
 * file linked to the item and line ids, and returns NoAttachment for Guid.Empty and Attachment
 * otherwise. Null and non-Row inputs are handled as in the delete converter.
 */
using System;
using System.Windows.Controls;
using System.Windows.Data;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class RowHeaderValueConverter : IValueConverter
  {
    public object? Convert(object? value, Type targetType, object? parameter, System.Globalization.CultureInfo culture)
    {
      if (value == null) return Images.Green;
      else if (value.GetType() != typeof(DataGridRow)) return null;
      else
      {
        var r = (DataGridRow)value;
        if (r.DataContext.GetType() != typeof(Row)) return null;
        var row = (Row)r.DataContext;

        var id = new Guid(row.Cells["id"].Value);
        var itemId = new Guid(row.Cells["itemid"].Value);

        // The shared session's API client is called each time the binding converts, including
        // every refresh triggered through Row.Dummy.
        if (GetLineFile(itemId, id) == Guid.Empty) return Images.NoAttachment;
        else return Images.Attachment;
      }
    }

    /// <summary>
    /// Guid.Empty here means the line has no file, as the check in Convert shows.
    /// </summary>
    private Guid GetLineFile(Guid itemId, Guid lineId)
    {
      return Syveza.SharedSession.Session.ApiClient.GetDocumentLineFile(itemId, lineId);
    }

    public object? ConvertBack(object? value, Type targetType, object? parameter, System.Globalization.CultureInfo culture)
    {
      throw new NotSupportedException();
    }
  }
}
