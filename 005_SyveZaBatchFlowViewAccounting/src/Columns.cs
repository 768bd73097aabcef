namespace SyveZa.BatchFlow.View.Accounting
{
  /// <summary>
  /// Names of the "Kontering" list profile columns that the grid reads itself.
  /// </summary>
  internal static class Columns
  {
    public const string Amount = "Amount";
  }
}
