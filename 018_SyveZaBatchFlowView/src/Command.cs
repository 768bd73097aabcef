/*
 * Wraps one action, taking the command argument or not, as an ICommand that refuses re-entry.
 * While the action runs, CanExecute is false, and CanExecuteChanged fires on entry and on exit.
 */
using System;
using System.Windows.Input;

namespace SyveZa.BatchFlow.View
{
 public class Command : ICommand
 {
  private readonly Action Action1;
  private readonly Action<object> Action2;
  private readonly Bit Running = new Bit();

  public Command(Action Action)
  {
   if (Action == null)
   {
    throw new ArgumentNullException(nameof(Action), "aadc77cf108ac841ad613b9bdd7da6fe");
   }

   this.Action1 = Action;
  }

  public Command(Action<object> Action)
  {
   if (Action == null)
   {
    throw new ArgumentNullException(nameof(Action), "1a7674622949894ca017a37bb7d261bd");
   }

   this.Action2 = Action;
  }

  public event EventHandler CanExecuteChanged;

  public bool CanExecute(object Argument)
  {
   return !this.Running.Value;
  }

  public void Execute(object Argument)
  {
   // TrySetValue admits one caller at a time, so a call made while the action is running does
   // nothing.
   if (this.Running.TrySetValue(true))
   {
    this.OnCanExecuteChanged();

    try
    {
     this.Action1?.Invoke();
     this.Action2?.Invoke(Argument);
    }
    catch (Exception Exception)
    {
     // Exceptions are reported, not rethrown, so the flag below is still cleared and the command
     // becomes usable again.
     Syveza.SharedSession.Session.Exceptions.Report("f269b24d28ad65478fd8f803be3fe12a: " + Exception.Message, Exception);
    }

    this.Running.Value = false;
    this.OnCanExecuteChanged();
   }
  }

  protected void OnCanExecuteChanged()
  {
   this.CanExecuteChanged?.Invoke(this, new EventArgs());
  }
 }
}
