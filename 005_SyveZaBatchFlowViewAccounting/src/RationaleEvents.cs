namespace SyveZa.BatchFlow.View.Accounting
{
  /// <summary>
  /// Justifications for the code-analysis suppressions on event handlers, which never read their
  /// sender or arguments.
  /// </summary>
  internal static class RationaleEvents
  {
    public const string SenderIsIrrelevant = "The handler does not use the sender.";
    public const string ArgumentIsIrrelevant = "The handler does not use the event arguments.";
    public const string SourceIsIrrelevant = "The callback does not use the dependency object.";
  }
}
