/*
 * Carries the item identifier and its new accounting status for a status-change notification. The
 * constructor rejects any status that is not a defined ItemAccountingStatus member.
 */
using System;

using Syveza;

namespace SyveZa.BatchFlow.View.Accounting 
{
  /// <summary>
  /// Arguments supplied when the accounting status of an item changes.
  /// </summary>
  public class AccountingStatusChangedEventArgs : EventArgs
  {
    #region Construction

    public AccountingStatusChangedEventArgs(Guid Item, ItemAccountingStatus Status) 
    {
      // Enum.IsDefined also rejects integers cast to the enum that match no named member.
      if (!Enum.IsDefined(typeof(ItemAccountingStatus), Status))
        throw new ArgumentOutOfRangeException("Status", Status, "0f952dd22dc5cc42ac461252c5ef1565");
      this.Item = Item;
      this.Status = Status;
    }

    #endregion
    #region Properties

    public Guid Item { get; }
    public ItemAccountingStatus Status { get; }

    #endregion
  }
}
