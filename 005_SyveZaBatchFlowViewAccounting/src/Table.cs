/*
 * Loads the accounting lines of one item into Row objects. It builds typed columns from the
 * "Kontering" list profile in display order, then runs that profile's SQL with the item id put in.
 * Each result row goes into Shown. While a row sits in Shown or Hidden, its CellChanged is passed
 * on as the table's CellChanged. Changed reports whether anything needs saving, and the converters
 * reach Security through row.Table.
 */
using Syveza.Entities;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Data;
using System.Linq;
using System.Text.RegularExpressions;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class Table
  {
    public Table(Guid Item, Security Security)
    {
      if (Security == null) throw new ArgumentNullException(nameof(Security));
      this.Item = Item;
      this.Security = Security;
      // The handlers are attached before rows are loaded below, so the rows added to Shown are
      // subscribed as well.
      Hidden.CollectionChanged += Hidden_CollectionChanged;
      Shown.CollectionChanged += Shown_CollectionChanged;

      var columns = new List<Column>();
      // Sorting by DisplayIndex sets the order of Columns, and each Row creates its cells in that
      // order.
      foreach (ListColumn listColumn in Session.ListProfiles.Item("Kontering").ListColumns.Cast<ListColumn>().OrderBy(Value => Value.DisplayIndex))
      {
        // Each ListColumnDataType maps to one Column<T>, for example DATE to Column<DateTime>. An
        // unmapped type throws and stops the table from being built.
        switch (listColumn.ColumnDataType)
        {
          case ListColumnDataType.Boolean:
            columns.Add(new Column<bool>(this, listColumn));
            break;
          case ListColumnDataType.DATE:
            columns.Add(new Column<DateTime>(this, listColumn));
            break;
          case ListColumnDataType.Decimal:
            columns.Add(new Column<decimal>(this, listColumn));
            break;
          case ListColumnDataType.GUID:
            columns.Add(new Column<Guid>(this, listColumn));
            break;
          case ListColumnDataType.Integer:
            columns.Add(new Column<int>(this, listColumn));
            break;
          case ListColumnDataType.Long:
            columns.Add(new Column<long>(this, listColumn));
            break;
          case ListColumnDataType.String:
            columns.Add(new Column<string>(this, listColumn));
            break;
          default:
            throw new InvalidOperationException("508c8c53c122294893d5bf7447ba44ec");
        }
      }
      Columns = columns;

      // Every $ObjectId$ token, matched without regard to case, is replaced by the Guid in its
      // default hyphenated form. For example, "id='$objectid$'" becomes
      // "id='xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'".
      var sql = Regex.Replace(Session.ListProfiles.Item("Kontering").SelectSQL, @"(?i)\$ObjectId\$", Item.ToString());
      var dataTable = Session.Invoices.ExecuteSQL(sql);
      // Only the first result table is read, and each of its DataRows becomes a loaded row with
      // Added set to false.
      foreach (DataRow dataRow in dataTable.Tables[0].Rows) Shown.Add(new Row(this, dataRow));
    }

    public event EventHandler CellChanged;

    public ObservableCollection<Row> Hidden { get; } = new ObservableCollection<Row>();
    public ObservableCollection<Row> Shown { get; } = new ObservableCollection<Row>();

    private void Hidden_CollectionChanged(object Sender, NotifyCollectionChangedEventArgs Argument)
    {
      if (Sender is null) throw new ArgumentNullException(nameof(Sender));
      if (Argument is null) throw new ArgumentNullException(nameof(Argument));
      // When a row moves from one collection to the other, its removal unsubscribes it and its
      // addition subscribes it again. This keeps Row_CellChanged attached only once.
      if (Argument.OldItems is object) foreach (Row row in Argument.OldItems) row.CellChanged -= Row_CellChanged;
      if (Argument.NewItems is object) foreach (Row row in Argument.NewItems) row.CellChanged += Row_CellChanged;
    }

    private void Row_CellChanged(object Sender, EventArgs Argument)
    {
      if (Sender is null) throw new ArgumentNullException(nameof(Sender));
      if (Argument is null) throw new ArgumentNullException(nameof(Argument));
      OnCellChanged();
    }

    /// <summary>
    /// This mirrors the Hidden handler, so both collections relay changes the same way.
    /// </summary>
    private void Shown_CollectionChanged(object Sender, NotifyCollectionChangedEventArgs Argument)
    {
      if (Sender is null) throw new ArgumentNullException(nameof(Sender));
      if (Argument is null) throw new ArgumentNullException(nameof(Argument));
      if (Argument.OldItems is object) foreach (Row row in Argument.OldItems) row.CellChanged -= Row_CellChanged;
      if (Argument.NewItems is object) foreach (Row row in Argument.NewItems) row.CellChanged += Row_CellChanged;
    }

    public IEnumerable<Column> Columns { get; }

    public Guid Item { get; }

    public Security Security { get; }

    /// <summary>
    /// Any row in Hidden counts as a change. Otherwise a Shown row counts if it is new or has a
    /// valid changed cell, so a single new row with no edits already makes this true.
    /// </summary>
    public bool Changed
    {
      get
      {
        if (Hidden.Count > 0) return true;
        foreach (Row row in Shown) if (row.Added || row.AnyChangesToBeSaved) return true;
        return false;
      }
    }

    protected void OnCellChanged()
    {
      CellChanged?.Invoke(this, new EventArgs());
    }
  }
}
