/*
 * Picks the delete icon for a DataGridRow header. It returns Delete when the row's Table.Security
 * allows deleting the Row, and NoDelete otherwise. A null value gives Green, and any other type
 * gives null.
 */
using System;
using System.Windows.Controls;
using System.Windows.Data;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class RowHeaderDeleteConverter : IValueConverter
  {
    public object? Convert(object? value, Type targetType, object? parameter, System.Globalization.CultureInfo culture)
    {
      if (value == null) return Images.Green;
      else if (value.GetType() != typeof(DataGridRow)) return null;
      else
      {
        var r = (DataGridRow)value;
        // The match must be exact, so a DataContext that is a subclass of Row returns null.
        if (r.DataContext.GetType() != typeof(Row)) return null;
        var row = (Row)r.DataContext;

        // Building Guids from these cell values throws if they cannot be parsed, and this happens
        // before the permission check.
        var id = new Guid(row.Cells["id"].Value);
        var itemId = new Guid(row.Cells["itemid"].Value);

        if (row.Table.Security.CanDelete(row)) return Images.Delete;
        else return Images.NoDelete;
      }
    }

    private Guid GetLineFile(Guid itemId, Guid lineId)
    {
      return Syveza.SharedSession.Session.ApiClient.GetDocumentLineFile(itemId, lineId);
    }

    /// <summary>
    /// The binding only works one way.
    /// </summary>
    public object? ConvertBack(object? value, Type targetType, object? parameter, System.Globalization.CultureInfo culture)
    {
      throw new NotSupportedException();
    }
  }
}
