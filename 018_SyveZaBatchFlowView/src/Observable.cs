/*
 * Base for bindable objects: OnPropertyChanged raises PropertyChanged for one named property, or
 * with an empty name, which tells listeners that every property may have changed.
 */
using System;
using System.ComponentModel;

namespace SyveZa.BatchFlow.View
{
 public class Observable : INotifyPropertyChanged
 {
  public event PropertyChangedEventHandler PropertyChanged;

  protected void OnPropertyChanged()
  {
   this.OnPropertyChanged("");
  }

  protected void OnPropertyChanged(string Name)
  {
   if (Name == null)
   {
    throw new ArgumentNullException(nameof(Name), "c8d92d8364f0fb4b871378a67bec1fb0");
   }

   this.PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(Name));
  }
 }
}
