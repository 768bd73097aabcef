/*
 * Converts values of a fixed set of types to and from display text. GetInterpreter picks an
 * implementation by type argument. Each implementation gives an Empty default, formats with the
 * current culture and parses text. The decimal, int and long parsers first run the text through
 * Calculation, so input such as 2*3 is read as 6.
 */
using System;
using System.Globalization;

namespace SyveZa.BatchFlow.View
{
 public interface IInterpreter<T>
 {
  T Empty { get; }

  string Format(T Value);

  bool TryParse(string Value, out T Result);
 }

 public static class Interpretation
 {
  /// <summary>
  /// Each branch has already tested typeof(T), so the cast through object to IInterpreter&lt;T&gt;
  /// matches. Any other type reaches the InvalidOperationException.
  /// </summary>
  public static IInterpreter<T> GetInterpreter<T>()
  {
   if (typeof(T) == typeof(bool))
   {
    return (IInterpreter<T>)(object)new BooleanInterpreter();
   }
   else if (typeof(T) == typeof(DateTime))
   {
    return (IInterpreter<T>)(object)new DateInterpreter();
   }
   else if (typeof(T) == typeof(decimal))
   {
    return (IInterpreter<T>)(object)new DecimalInterpreter();
   }
   else if (typeof(T) == typeof(Guid))
   {
    return (IInterpreter<T>)(object)new GuidInterpreter();
   }
   else if (typeof(T) == typeof(int))
   {
    return (IInterpreter<T>)(object)new IntegerInterpreter();
   }
   else if (typeof(T) == typeof(long))
   {
    return (IInterpreter<T>)(object)new LongInterpreter();
   }
   else if (typeof(T) == typeof(string))
   {
    return (IInterpreter<T>)(object)new StringInterpreter();
   }
   else
   {
    throw new InvalidOperationException("34bf416a94de2a49bb91f03532609e28");
   }
  }

  private class BooleanInterpreter : IInterpreter<bool>
  {
   public bool Empty
   {
    get
    {
     return false;
    }
   }

   public string Format(bool Value)
   {
    return Value.ToString(CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out bool Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "cd937b881476984185c7a868e6689ff1");
    }

    // bool.TryParse accepts only true or false, ignoring case and surrounding white space; any
    // other text returns false with Result false.
    return bool.TryParse(Value, out Result);
   }
  }

  private class DateInterpreter : IInterpreter<DateTime>
  {
   public DateTime Empty
   {
    get
    {
     return DateTime.MinValue;
    }
   }

   public string Format(DateTime Value)
   {
    // "d" is the culture's short date pattern, so the time of day is dropped, and formatted text
    // parses back to midnight.
    return Value.ToString("d", CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out DateTime Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "82dfe286046651459343c947827d8f58");
    }

    return DateTime.TryParse(Value, out Result);
   }
  }

  private class DecimalInterpreter : IInterpreter<Decimal>
  {
   public Decimal Empty
   {
    get
    {
     return Decimal.Zero;
    }
   }

   public string Format(Decimal Value)
   {
    // "N" adds the culture's group separators and default decimal digits. Calculation's number
    // pattern and Decimal.TryParse both accept these, so formatted text parses back.
    return Value.ToString("N", CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out Decimal Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "e9da45487bd9814cb51178385cd98b68");
    }

    Result = this.Empty;

    var EvaluatedValue = default(string);
    // Calculation reduces the text first, so "10/4" becomes "2.5", and Decimal.TryParse then reads
    // it with the current culture.
    var Success = Calculation.TryEvaluate(Value, out EvaluatedValue) && Decimal.TryParse(EvaluatedValue, out Result);

    // Rounding runs even on failure, when Result is 0. Math.Round uses banker's rounding here, so
    // 2.345 becomes 2.34 and 2.355 becomes 2.36.
    Result = Math.Round(Result, 2);

    return Success;
   }
  }

  private class GuidInterpreter : IInterpreter<Guid>
  {
   public Guid Empty
   {
    get
    {
     return Guid.Empty;
    }
   }

   public string Format(Guid Value)
   {
    return Value.ToString("D", CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out Guid Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "50c89d8ae145474bb9cf4c1268e9ebe1");
    }

    return Guid.TryParse(Value, out Result);
   }
  }

  private class IntegerInterpreter : IInterpreter<Int32>
  {
   public int Empty
   {
    get
    {
     return 0;
    }
   }

   public string Format(int Value)
   {
    return Value.ToString("N0", CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out int Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "53513da79dd59341b2686c598ad7d6f7");
    }

    Result = this.Empty;

    var EvaluatedValue = default(string);

    // Int32.TryParse rejects fractional or out-of-range results, so 7/2, which evaluates to 3.5,
    // fails with Result 0.
    return Calculation.TryEvaluate(Value, out EvaluatedValue) && Int32.TryParse(EvaluatedValue, out Result);
   }
  }

  private class LongInterpreter : IInterpreter<long>
  {
   public long Empty
   {
    get
    {
     return 0;
    }
   }

   public string Format(long Value)
   {
    return Value.ToString("N0", CultureInfo.CurrentCulture);
   }

   public bool TryParse(string Value, out long Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "8475f99cd3fd3e4c80a728c7224936d0");
    }

    Result = this.Empty;

    var EvaluatedValue = default(string);

    // Same steps as the int parser, but the evaluated text must fit Int64.
    return Calculation.TryEvaluate(Value, out EvaluatedValue) && Int64.TryParse(EvaluatedValue, out Result);
   }
  }

  private class StringInterpreter : IInterpreter<string>
  {
   public string Empty
   {
    get
    {
     return "";
    }
   }

   public string Format(string Value)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "4426edd468050048b49418dd450ed51d");
    }

    return Value;
   }

   public bool TryParse(string Value, out string Result)
   {
    if (Value == null)
    {
     throw new ArgumentNullException(nameof(Value), "1fecbf1c986d3f4a8222c40324afaaee");
    }

    // Any non-null text is accepted unchanged.
    Result = Value;

    return true;
   }
  }
 }
}
