/*
 * Describes the accounting grid's columns and builds their cells. Column copies name, visibility
 * and write access from a ListColumn definition. It raises Header changes when the session
 * language changes until the invoice cache is cleared. Column<T> creates Cell<T> instances either
 * from a stored database value or from the column's default template with its placeholders filled
 * in. DefValueGetter fills in a default template outside the grid.
 */
using System;
using System.Data;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics.Contracts;
using System.Globalization;
using System.Text.RegularExpressions;

using Syveza.Entities;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow.View.Accounting 
{
  abstract class Column : Observable 
  {
    #region Construction

    [ContractAnnotation("Table: null => halt; ListColumn: null => halt")]
    protected Column(Table Table, ListColumn ListColumn) 
    {
      if (Table      == null) throw new ArgumentNullException("Table"     , "cdb85f5f9bbe5e4a920ea24f9697fbce");
      if (ListColumn == null) throw new ArgumentNullException("ListColumn", "103decd9a18d2f4bac990bf4cfa2628c");
      this.ListColumn = ListColumn;
      this.Table      = Table;

      // Set only for decimal columns.
      Inverted        = ListColumn.ColumnDataType == ListColumnDataType.Decimal;

      Name            = ListColumn.ColumnName;
      Visible         = ListColumn.Visible;
      Writable        = !ListColumn.Readonly;

      // These subscriptions tie the column to session-wide events, so they are removed when the
      // invoice cache is cleared.
      Session.Translate.onLanguageChanged += Translate_LanguageChanged;
      Session.Invoices.onClearAllCache += Invoices_OnClearAllCache;
    }

    /// <summary>
    /// Detaches both handlers, after which language changes no longer refresh this column's header;
    /// any exception while detaching is ignored.
    /// </summary>
    private void Invoices_OnClearAllCache()
    {          
      try
      {
          Session.Translate.onLanguageChanged -= Translate_LanguageChanged;
          Session.Invoices.onClearAllCache -= Invoices_OnClearAllCache;
      }
      catch { }
    }

    private void Translate_LanguageChanged()
    {
      OnPropertyChanged("Header");
    }

    #endregion
    #region Properties

    public bool       Inverted    { get; }
    public ListColumn ListColumn  { get; }
    public string     Name        { get; }
    
    public Table Table { get; }

    public bool Visible  { get; }
    public bool Writable { get; }

    /// <summary>
    /// Looked up on each read, so raising PropertyChanged for Header is enough to show the new
    /// language.
    /// </summary>
    public string Header
    {
        get 
        {
            return Session.Translate.GetColumnText(Session.ListProfiles.Item("Kontering").Name, ListColumn.ColumnName, ListColumn.Caption);
        }
    }

    #endregion
    #region Public methods

    public abstract Cell ConstructDefault(Row Row, decimal Amount);
    public abstract Cell ConstructExisting(Row Row, object Value);

    #endregion
  }
  
  class Column<T> : Column 
  {
    #region Construction

    [ContractAnnotation("Table: null => halt; ListColumn: null => halt")]
    public Column(Table Table, ListColumn ListColumn) : base(Table, ListColumn) {}
    
    #endregion
    #region Column implementation

    static readonly IInterpreter<T> Interpreter = Interpretation.GetInterpreter<T>();

   [ContractAnnotation("Row: null => halt")]
    public override Cell ConstructDefault(Row Row, decimal Amount) 
    {
      if (Row == null) throw new ArgumentNullException("Row", "141b6ac5186ce84ba92a3a2bcdaa6f61");
      // An empty default yields an empty cell; a default that fails to parse falls through to the
      // same result.
      string Value = ListColumn.DefaultValue;
      if (Value.Length > 0) 
      {
        if (Value.Contains("$")) 
        {
          // Field tokens become empty text when no invoice row is current.
          Value = 
            Regex.Replace(Value, @"(?i)\$Field:(?<Name>[^:$]+)\$", Match =>
              {
                if(Session.Invoices.CurrentRow != null)
                  return Session.Invoices.CurrentRow[Match.Groups["Name"].Value].ToString();
                return "";
              }
             );
          // The evaluator runs per match, so each "$NewId$" gets its own GUID.
          Value = Regex.Replace(Value, @"(?i)\$NewId\$", Match => Guid.NewGuid().ToString());
          Value = Regex.Replace(Value, @"(?i)\$Now\$", DateTime.Now.ToShortDateString());
          Value = Regex.Replace(Value, @"(?i)\$ObjectId\$", Table.Item.ToString());
          // "$RestAmount$" is the unaccounted remainder: with Amount 1000 and 750 already
          // accounted in the table, it becomes "250" in the current culture.
          Value = Regex.Replace(Value, @"(?i)\$RestAmount\$", (Amount - Grid.GetAccountingAmount(Table)).ToString(CultureInfo.CurrentCulture));
          Value = Regex.Replace(Value, @"(?i)\$User\$", Session.Users.CurrentUser.UserLogin);
        }
        T Parsed;

        if (Interpreter.TryParse(Value, out Parsed))
          return new Cell<T>(Table, this, Row, Parsed);
      }

      return new Cell<T>(Table, this, Row);
    }

    [ContractAnnotation("Row: null => halt")]
    public override Cell ConstructExisting(Row Row, object Value) 
    {
      if (Row == null) throw new ArgumentNullException("Row", "a3cddb86f1106445b885e01286879fcb");
      // DBNull becomes the interpreter's empty value; any other value is cast directly to T and
      // throws if its runtime type does not fit.
      return new Cell<T>(Table, this, Row, Value == DBNull.Value ? Interpreter.Empty : (T) Value);
    }

    #endregion
  }


  /// <summary>
  /// Resolves a default-value template for a given data row without a grid or table.
  /// </summary>
  public class DefValueGetter
  {
      private static string MatchingPattern(string Value)
      {
          // Checked in this order, so the first token kind found wins.
          foreach (string Pattern in new[] { @"(?i)\$NewId\$", @"(?i)\$Now\$", @"(?i)\$User\$" })
              if (Regex.IsMatch(Value, Pattern)) return Pattern;
          return null;
      }

      public string getDefValue(string Value, Syveza.Session session, Guid DataID)
      {
          string replaced;
          if (Value.Length > 0)
          {
              if (Value.Contains("$"))
              {
                  // Only one token kind is replaced per call: a template holding both "$Now$" and
                  // "$User$" gets only "$Now$" substituted.
                  switch(MatchingPattern(Value))
                  {
                      case @"(?i)\$NewId\$":
                          replaced = Regex.Replace(Value, @"(?i)\$NewId\$", Match => Guid.NewGuid().ToString());
                          return replaced;
                      case @"(?i)\$Now\$":
                          replaced = Regex.Replace(Value, @"(?i)\$Now\$", DateTime.Now.ToShortDateString());
                          return replaced;
                      case @"(?i)\$User\$":
                          replaced = Regex.Replace(Value, @"(?i)\$User\$", Session.Users.CurrentUser.UserLogin);
                          return replaced;
                      default:
                          // Without "$NewId$", "$Now$" or "$User$", field tokens are read as
                          // strings from the first row returned for DataID; any missing result,
                          // row or field gives empty text.
                          replaced = Regex.Replace(Value, @"(?i)\$Field:(?<Name>[^:$]+)\$", Match =>
                          {
                              DataSet d = session.Invoices.GetItemsRowById(DataID);
                              if (d != null)
                              {
                                  if (d.Tables.Count > 0)
                                  {
                                      if (d.Tables[0].Rows.Count > 0)
                                      {
                                          return d.Tables[0].Rows[0].Field<string>(Match.Groups["Name"].Value)?.ToString() ?? "";
                                      }
                                  }
                              } return "";
                          }
                         ); return replaced;
                  }

              }
          }
          // Empty templates and templates without "$" come back unchanged.
          return Value;
      }    
  }
}
