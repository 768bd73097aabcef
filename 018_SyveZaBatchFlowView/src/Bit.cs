/*
 * Keeps a boolean in an int reached only through Interlocked, so threads can share it and claim it
 * atomically.
 */
using System.Threading;

namespace SyveZa.BatchFlow.View
{
 internal class Bit
 {
  private int Field = 0;
  private const int One = 1;
  private const int Zero = 0;

  public bool Value
  {
   get
   {
    return Interlocked.CompareExchange(ref this.Field, Zero, Zero) == One;
   }
   set
   {
    Interlocked.Exchange(ref this.Field, (value ? One : Zero));
   }
  }

  /// <summary>
  /// Returns true only if this call changed the flag; it returns false when the flag already held
  /// Value.
  /// </summary>
  public bool TrySetValue(bool Value)
  {
   if (Value)
    return Interlocked.CompareExchange(ref this.Field, One, Zero) == Zero;
   else
    return Interlocked.CompareExchange(ref this.Field, Zero, One) == One;
  }
 }
}
