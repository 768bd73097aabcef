/*
 * A collection view over a list that lets a DataGrid add new items through a supplied factory. It
 * shows the new-item row only when the view, Security and the session configuration all permit it.
 */
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows.Data;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class Wrapper<T> : ListCollectionView, System.ComponentModel.IEditableCollectionView
  {
    private readonly Func<T> Factory;
    private readonly Security Security;

    public Wrapper(IList<T> List, Func<T> Factory, Security Security) : base((System.Collections.IList)List)
    {
      if (Factory is null) throw new ArgumentNullException(nameof(Factory));
      if (Security is null) throw new ArgumentNullException(nameof(Security));
      this.Factory = Factory;
      this.Security = Security;
    }

    bool System.ComponentModel.IEditableCollectionView.CanAddNew
    {
      get
      {
        // All three must hold: the base view can add items, Security allows insert, and the
        // "AccountingMode" configuration value is not "1".
        return CanAddNewItem 
          && Security.CanInsert()
          && Session.Configuration.GetKeyValue("AccountingMode") != "1";
      }
    }

    object System.ComponentModel.IEditableCollectionView.AddNew()
    {
      // AddNewItem adds the factory's item and opens it as the pending new item, which the grid
      // then commits or cancels.
      return AddNewItem(Factory.Invoke());
    }
  }
}
