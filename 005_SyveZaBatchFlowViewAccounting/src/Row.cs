/*
 * Holds one accounting line as cells keyed by column name, without regard to case. A row is built
 * either new, with default cells from an amount, or from a loaded DataRow. Each cell edit is
 * passed up as this row's CellChanged event, which the owning Table relays. It is also raised as a
 * property change on Dummy so that bindings on the row are evaluated again.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class Row : Observable
  {
    /// <summary>
    /// This builds a new row. Added stays true, and each column creates its default cell from the
    /// amount.
    /// </summary>
    public Row(Table Table, decimal Amount)
    {
      if (Table == null) throw new ArgumentNullException(nameof(Table));
      Added = true;
      this.Table = Table;
      // The comparer ignores case, so Cells["id"] also finds a column named "ID". Two column names
      // that differ only by case would make Add throw.
      Dictionary<string, Cell> cells = new Dictionary<string, Cell>(StringComparer.OrdinalIgnoreCase);
      foreach (Column column in Table.Columns)
      {
        Cell cell = column.ConstructDefault(this, Amount);
        cell.CellChanged += Cell_CellChanged;
        cells.Add(column.Name, cell);
      }
      this.Cells = cells;
    }

    public Row(Table Table, DataRow DataRow)
    {
      if (Table == null) throw new ArgumentNullException(nameof(Table));
      if (DataRow == null) throw new ArgumentNullException(nameof(DataRow));
      Added = false;
      this.Table = Table;
      Dictionary<string, Cell> cells = new Dictionary<string, Cell>(StringComparer.OrdinalIgnoreCase);
      foreach (Column column in Table.Columns)
      {
        // DataRow's indexer throws if the query result has no column with this name.
        Cell cell = column.ConstructExisting(this, DataRow[column.Name]);
        cell.CellChanged += new EventHandler(Cell_CellChanged);
        cells.Add(column.Name, cell);
      }
      this.Cells = cells;
    }

    public event EventHandler? CellChanged;

    private void Cell_CellChanged(object? Sender, EventArgs Argument)
    {
      if (Sender is null) throw new ArgumentNullException(nameof(Sender));
      if (Argument is null) throw new ArgumentNullException(nameof(Argument));
      OnCellChanged();
      // Dummy is never assigned, so it is always null. Raising a change on it only forces bindings
      // that use it to run their converters again.
      OnPropertyChanged(nameof(Dummy));
    }

    public bool Added { get; }

    public IReadOnlyDictionary<string, Cell> Cells { get; }

    public object? Dummy { get; }

    public Table Table { get; }

    public bool AnyChangesToBeSaved
    {
      get
      {
        // Only a changed cell that is also valid counts, so a row whose only edits are invalid
        // reports nothing to save.
        foreach (Cell cell in Cells.Values) if (cell.Changed && !cell.Invalid) return true;
        return false;
      }
    }

    protected void OnCellChanged()
    {
      CellChanged?.Invoke(this, new EventArgs());
    }
  }
}
