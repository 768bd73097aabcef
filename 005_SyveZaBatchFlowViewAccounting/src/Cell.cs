/*
 * Models one editable accounting grid cell and the converters that expose its state to a WPF
 * DataGrid. Cell<T> keeps the loaded value, the latest accepted value and any text that failed
 * parsing or validation. Every accepted edit runs OnChanged, which evaluates the column's mapping
 * queries and pushes their results into other cells of the same row through Map. Map runs
 * OnChanged again, so a change can cascade along mappings. Queries receive cell values through
 * Prepare's placeholder substitution before Session.Invoices executes them.
 */
using System;
using System.Data;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics.Contracts;
using System.Windows.Data;
using System.Windows.Input;
using System.Text.RegularExpressions;

using Syveza.BFOnline.Controls;
using static Syveza.SharedSession;
using Syveza.Entities;

using Data = System.Data;

namespace SyveZa.BatchFlow.View.Accounting 
{
  /// <summary>
  /// Owns the table, column and row a cell belongs to; the subclass holds the typed value and
  /// decides how edits are accepted.
  /// </summary>
  abstract class Cell : Observable 
  {
    #region Construction

    [ContractAnnotation("Table: null => halt; Column: null => halt; Row: null => halt")]
    protected Cell(Table Table, Column Column, Row Row) 
    {
      if (Table  == null) throw new ArgumentNullException("Table" , "530c0fab4f97aa4499640ecffbba1d63");
      if (Column == null) throw new ArgumentNullException("Column", "277e210ffc76d540bdee8bc9cf5ffc2d");
      if (Row    == null) throw new ArgumentNullException("Row"   , "5c0a2718f35a7841a0720161c7412bb8");
      this.Column   = Column;
      this.Row      = Row;
      this.Table    = Table;
    }

    #endregion
    #region Events

    public event EventHandler CellChanged;

    #endregion
    #region Properties

    public abstract bool      Changed  { get; }
    public abstract ICommand  Command  { get; }
    public          Column    Column   { get; }
    public abstract bool      Invalid  { get; }
    public abstract string    Previous { get; }
    public abstract object    Raw      { get; }
    public          Row       Row      { get; }

    public Table Table { get; }
    
    /// <summary>
    /// A cell is editable only when its column is not read-only and the table's security grants
    /// edit rights on this particular row.
    /// </summary>
    public bool Writable 
    {
      get { return Column.Writable && Table.Security.CanEdit(Row); }
    }

    public abstract string Value { get; set; }

    #endregion
    #region Public methods

    public abstract void Clear();
    public abstract void Discard();
    public abstract void Map();
    public abstract void Map(string Value);

    #endregion
    #region Auxiliary methods
    
    protected void OnCellChanged() 
    {
      CellChanged?.Invoke(this, new EventArgs());
    }
    
    /// <summary>
    /// For each mapping on this column, runs its value query with this cell's current text
    /// substituted in, then writes the first row's return column into the destination cell. When
    /// the query yields no row, the destination is emptied through Map(). Listeners are notified
    /// only after all mapped cells are updated.
    /// </summary>
    protected void OnChanged() 
    {
      foreach (ListColumnMapping Mapping in Column.ListColumn.Mappings) 
      {
        // The destination cell is found by the mapping's column name in this row's cell
        // dictionary.
        Cell MappedCell = Row.Cells[Mapping.DestinationColumn.ColumnName];

        DataSet DataSet = Session.Invoices.ExecuteSQL(
            Prepare(Mapping.GetValueSQL));

        // Only the first row of the first table is used; a missing result set, table or row counts
        // as "no value".
        if (DataSet != null && DataSet.Tables.Count > 0 && DataSet.Tables[0].Rows.Count > 0)
            MappedCell.Map(DataSet.Tables[0].Rows[0][Mapping.GetValueReturnColumnName].ToString());
        else
            MappedCell.Map();
      }
      OnCellChanged();
      OnPropertyChanged();
    }

    /// <summary>
    /// Substitutes this cell's current text, which can be unrecognized input rather than the last
    /// accepted value.
    /// </summary>
    [ContractAnnotation("Query: null => halt")]
    protected string Prepare(string Query) 
    {
      if (Query == null) throw new ArgumentNullException("Query", "bfe58522252d9a479972444ab1e94419");
      return Prepare(Query, Value);
    }
    
    /// <summary>
    /// Replaces "$Field:Name$" tokens with fields of the current invoice row, then "$ColumnName$"
    /// tokens with each cell's text in this row. Value stands in for this cell so a candidate value
    /// can be tested before it is stored. Matching is case-insensitive. For example, with Value
    /// "O'Neil" and this column named Account, "...='$Account$'" becomes "...='O''Neil'".
    /// </summary>
    [ContractAnnotation("Query: null => halt; Value: null => halt")]
    protected string Prepare(string Query, string Value)
    {
      if (Query == null) throw new ArgumentNullException("Query", "73f3b7f672c9ca4f87f6f40506c6dcd2");
      if (Value == null) throw new ArgumentNullException("Value", "3fddf6b983eeeb478af583183a22def1");

      if (Query.Contains("$")) 
      {
        // Field tokens are resolved first, so a column named "Field:X" never sees its token.
        Query = 
          Regex.Replace(Query, @"(?i)\$Field:(?<Name>[^:$]+)\$", Match => 
            EscapeSql(Session.Invoices.CurrentRow[Match.Groups["Name"].Value].ToString()));

        foreach (Cell Cell in Row.Cells.Values)
        {
          // Other cells contribute their displayed text, including any unrecognized input they
          // hold.
          string Replacement = EscapeSql(Cell == this ? Value : Cell.Value);
          Query =
            Regex.Replace(Query, $@"(?i)\${Cell.Column.Name}\$", Match => Replacement);
        }
      }
      return Query;
    }

    /// <summary>
    /// Doubles single quotes so the text stays inside a quoted SQL literal.
    /// </summary>
    static string EscapeSql(string Text)
    {
      return Text.Replace("'", "''");
    }

    #endregion
  }
  
  /// <summary>
  /// Typed cell whose parsing, formatting and empty value come from the interpreter for T. Original
  /// is fixed at construction and Latest holds the last value that parsed and validated. Rejected
  /// text is kept in Unrecognized, which Value shows in place of Latest.
  /// </summary>
  class Cell<T> : Cell 
  {
    #region Construction
    
    [ContractAnnotation("Table: null => halt; Column: null => halt; Row: null => halt")]
    public Cell(Table Table, Column Column, Row Row) : this(Table, Column, Row, Interpreter.Empty) {}
    
    [ContractAnnotation("Table: null => halt; Column: null => halt; Row: null => halt")]
    public Cell(Table Table, Column Column, Row Row, T Value) : base(Table, Column, Row) 
    {
      // Latest and Original start equal, so a fresh cell reports Changed as false.
      Latest   = Value;
      Original = Value;
      
      // The lookup command opens the value picker populated by the column's lookup query. A
      // confirmed choice goes through the Value setter, so it is parsed and validated like typed
      // input.
      _Command = new Command(() => 
      {
        using (frmListColumnValues Form = new frmListColumnValues()) 
        {
          Form.Initialize(Column.ListColumn, Prepare(Column.ListColumn.LookupListSQL));
          if (Form.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            this.Value = Form.SelectedValue;
        }
      });
    }
    #endregion
    #region Values

    /// <summary>
    /// One interpreter per closed generic type, shared by all cells of that T.
    /// </summary>
    static readonly IInterpreter<T> Interpreter = Interpretation.GetInterpreter<T>();

    readonly T Original;
    T Latest;
    /// <summary>
    /// Null unless the last input was rejected; holds that raw text so the user can see and correct
    /// it.
    /// </summary>
    string Unrecognized;
    readonly ICommand _Command;

    #endregion
    #region Properties

    /// <summary>
    /// Compares values with object.Equals, so editing a value and editing it back clears the flag.
    /// </summary>
    public override bool Changed 
    {
      get { return !Equals(Latest, Original); }
    }

    public override ICommand Command 
    {
        get 
        {
            // The command is offered only for writable cells whose column defines a lookup query;
            // otherwise bindings receive null.
            if (Writable && Column.ListColumn.LookupListSQL.Length > 0) 
                return _Command;
            return null;
        }
    }
    
    /// <summary>
    /// Invalid when text is pending, or when a mandatory column holds the interpreter's empty
    /// value.
    /// </summary>
    public override bool Invalid 
    {
      get { return Unrecognized != null || (Equals(Latest, Interpreter.Empty) && Column.ListColumn.Mandatory); }
    }
    
    public override string Previous 
    {
      get { return Interpreter.Format(Original); }
    }
    
    /// <summary>
    /// While text is pending, reports the original value instead of the last accepted one.
    /// </summary>
    public override object Raw 
    {
      get { return Unrecognized == null ? (object) Latest : Original; }
    }

    public override string Value 
    {
      get { return Unrecognized ?? Interpreter.Format(Latest); }
      set 
      {
        if (value == null) throw new ArgumentNullException("value", "7bef0d9b5b610d479dad0ebac2913cac");
        // A non-writable cell ignores the input but still runs OnChanged, so mapped cells and
        // listeners refresh.
        if (Writable) 
        {
          T Parsed;
          // Input that parses but fails Validate is kept as unrecognized text, exactly like
          // unparsable input.
          if (Interpreter.TryParse(value, out Parsed) && Validate(Parsed)) 
          {
            Latest       = Parsed;
            Unrecognized = null;
          } else {
            Unrecognized = value;
          }
        }
        OnChanged();
      }
    }

    #endregion
    #region Public methods

    /// <summary>
    /// Clearing needs write access and must pass validation, so a mandatory column cannot be
    /// emptied this way; when either check fails nothing happens.
    /// </summary>
    public override void Clear() 
    {
      if (Writable && Validate(Interpreter.Empty)) 
      {
        Latest       = Interpreter.Empty;
        Unrecognized = null;
        OnChanged();
      }
    }

    /// <summary>
    /// Restores the loaded value without validation, since Validate accepts the original anyway.
    /// </summary>
    public override void Discard() 
    {
      if (Writable) 
      {
        Latest       = Original;
        Unrecognized = null;
        OnChanged();
      }
    }

    /// <summary>
    /// Mapping targets skip the write-access check; only Validate decides whether the cell may
    /// become empty.
    /// </summary>
    public override void Map() 
    {
      if (Validate(Interpreter.Empty))
      {
          Latest = Interpreter.Empty;
          Unrecognized = null;
          OnChanged();
      }
    }

    /// <summary>
    /// Unlike the Value setter, a value that fails parsing or validation leaves the cell untouched
    /// and records no unrecognized text.
    /// </summary>
    public override void Map(string Value) 
    {
      if (Value == null) throw new ArgumentNullException("Value", "3f5182f65aeb4e408cb52643fb3dbf6b");
      T Parsed;
      if (Interpreter.TryParse(Value, out Parsed) && Validate(Parsed)) 
      {
        Latest       = Parsed;
        Unrecognized = null;
        OnChanged();
      }
    }

    #endregion
    #region Auxiliary methods

    /// <summary>
    /// Decides whether a candidate value may be stored. The original value is always accepted. An
    /// empty value is rejected for mandatory columns and accepted otherwise. A non-empty value is
    /// checked against the column's validation query when one is set.
    /// </summary>
    bool Validate(T Value) 
    {
        if (Equals(Value, Original))
        {
            return true;
        }
        if (Column.ListColumn.Mandatory) 
        {
          if (Equals(Value, Interpreter.Empty)) 
            return false;
        } 
        else if (Equals(Value, Interpreter.Empty)) 
        {
          return true;
        }


        // With selective accounting enabled for the column, the session and the user, the value
        // must equal an "Item" in the user's permitted list. Otherwise the validation query, fed
        // the formatted candidate, must return at least one row.
        if (Column.ListColumn.ValidateSQL.Length > 0) 
        {
          if (Column.ListColumn.SelectiveAccounting
                && Session.Accounting.SelectiveAccounting
                && Session.ApiClient.UserUseSelectivAccounting())
          {
                foreach (DataRow row in Session.AccountingSelective.UserItems(Column.ListColumn.ColumnName).Tables[0].Rows)
                {
                    if (Equals(row["Item"], Value))
                        return true;
                }

                return false;
          }
          else
            return Session.Invoices.ExecuteSQL(Prepare(Column.ListColumn.ValidateSQL, Interpreter.Format(Value))).Tables[0].Rows.Count > 0;
        }

        return true;
    }

    #endregion
  }
  
  /// <summary>
  /// One-way multi-binding converter that reports whether the bound grid cell's model cell has
  /// changed.
  /// </summary>
  class CellChangedConverter : IMultiValueConverter 
  {
    #region IMultiValueConverter implementation

    [ContractAnnotation("Values: null => halt; Type: null => halt; Culture: null => halt")]
    public object Convert(object[] Values, Type Type, object Argument, System.Globalization.CultureInfo Culture) 
    {
      if (Values  == null) throw new ArgumentNullException("Values" , "ed9513349a5367428e5389af82bdd545");
      if (Type    == null) throw new ArgumentNullException("Type"   , "59732e283947f34184b00391a932f1f9");
      if (Culture == null) throw new ArgumentNullException("Culture", "8229d49c80415042ba1c7471b946bce6");

      // Values[0] must be the DataGridCell; its DataContext row and grid column name select the
      // model cell.
      var Cell = (System.Windows.Controls.DataGridCell) Values[0];
      var Row  = Cell.DataContext as Row;
      if (Row != null) 
        return Row.Cells[Grid.GetColumn(Cell.Column).Name].Changed;
      // UnsetValue makes the binding fall back when the DataContext is not a Row, for example on a
      // placeholder row.
      return System.Windows.DependencyProperty.UnsetValue;
    }

    /// <summary>
    /// The binding is display-only, so converting back is not supported.
    /// </summary>
    [ContractAnnotation("Value: null => halt; Types: null => halt; Culture: null => halt")]
    public object[] ConvertBack(object Value, Type[] Types, object Argument, System.Globalization.CultureInfo Culture) 
    {
      throw new NotImplementedException("d5bbda4bc0034842a5290e7418eddc0f");
    }

    #endregion
  }

  /// <summary>
  /// Supplies the model cell's lookup command, or null, to the grid cell's binding.
  /// </summary>
  class CellCommandConverter : IMultiValueConverter 
  {
    #region IMultiValueConverter implementation
    
    [ContractAnnotation("Values: null => halt; Type: null => halt; Culture: null => halt")]
    public object Convert(object[] Values, Type Type, object Argument, System.Globalization.CultureInfo Culture)
    {
      if (Values  == null) throw new ArgumentNullException("Values" , "ae173645b44b84498c6a0b5de09e47e5");
      if (Type    == null) throw new ArgumentNullException("Type"   , "fb718fdc83e6ad48b59b0830265820cf");
      if (Culture == null) throw new ArgumentNullException("Culture", "f52cb8ce6e2fd541aba147d9b9589e25");

      var Cell = (System.Windows.Controls.DataGridCell) Values[0];
      var Row  = Cell.DataContext as Row;
        if (Row != null)
        {
            return Row.Cells[Grid.GetColumn(Cell.Column).Name].Command;
        }
      return System.Windows.DependencyProperty.UnsetValue;
      
    }

    [ContractAnnotation("Value: null => halt; Types: null => halt; Culture: null => halt")]
    public object[] ConvertBack(object Value, Type[] Types, object Argument, System.Globalization.CultureInfo Culture) 
    {
      throw new NotImplementedException("5222b2c4e453274ea5c90fe8a9438269");
    }

    #endregion
  }

  /// <summary>
  /// Supplies the model cell's Writable flag to the grid cell's binding.
  /// </summary>
  class CellWritableConverter : IMultiValueConverter 
  {
    #region IMultiValueConverter implementation

    [ContractAnnotation("Values: null => halt; Type: null => halt; Culture: null => halt")]
    public object Convert(object[] Values, Type Type, object Argument, System.Globalization.CultureInfo Culture) 
    {
      if (Values  == null) throw new ArgumentNullException("Values" , "f310bea0078909499212b6cb4c13c995");
      if (Type    == null) throw new ArgumentNullException("Type"   , "5143cdb18904314b95bedaff31b06e94");
      if (Culture == null) throw new ArgumentNullException("Culture", "472a7a7ab83a2f4ba853ec2ff4f82b94");

      var Cell = (System.Windows.Controls.DataGridCell) Values[0];
      var Row  = Cell.DataContext as Row;
        if (Row != null)
        {
            return Row.Cells[Grid.GetColumn(Cell.Column).Name].Writable;
        }
      return System.Windows.DependencyProperty.UnsetValue;
    }
    
    [ContractAnnotation("Value: null => halt; Types: null => halt; Culture: null => halt")]
    public object[] ConvertBack(object Value, Type[] Types, object Argument, System.Globalization.CultureInfo Culture) 
    {
      throw new NotImplementedException("c18c242c870d9c429858e4cb17b4d27c");
    }

    #endregion
  }
  
  /// <summary>
  /// Supplies the model cell's Invalid flag to the grid cell's binding.
  /// </summary>
  class CellInvalidConverter : IMultiValueConverter 
  {
    #region IMultiValueConverter implementation

    [ContractAnnotation("Values: null => halt; Type: null => halt; Culture: null => halt")]
    public object Convert(object[] Values, Type Type, object Argument, System.Globalization.CultureInfo Culture) 
    {
      if (Values  == null) throw new ArgumentNullException("Values" , "dda22447d628364cbe42411b170f02ef");
      if (Type    == null) throw new ArgumentNullException("Type"   , "12c86521c48bfa47a8a22532853abaa3");
      if (Culture == null) throw new ArgumentNullException("Culture", "a249156d8c34ad4b90d92b9ed5fd946b");

      var Cell = (System.Windows.Controls.DataGridCell) Values[0];
      var Row  = Cell.DataContext as Row;
      if (Row != null) 
        return Row.Cells[Grid.GetColumn(Cell.Column).Name].Invalid;
      return System.Windows.DependencyProperty.UnsetValue;
    }

    [ContractAnnotation("Value: null => halt; Types: null => halt; Culture: null => halt")]
    public object[] ConvertBack(object Value, Type[] Types, object Argument, System.Globalization.CultureInfo Culture) 
    {
      throw new NotImplementedException("aeac2e0a5b1db34ea74e76323a565cf9");
    }

    #endregion
  }
}
