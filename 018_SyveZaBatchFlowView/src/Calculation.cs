/*
 * Evaluates arithmetic text by rewriting it in passes. An innermost parenthesised part is
 * evaluated alone and spliced back; otherwise one binary operation is replaced by its decimal
 * result. Passes repeat until nothing applies. Numbers use the current culture's negative sign,
 * group separator and decimal separator.
 */
using System;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;

namespace SyveZa.BatchFlow.View
{
 internal static class Calculation
 {
  /// <summary>
  /// Rewrites the leftmost number-operator-number whose operator is in Operator's precedence group,
  /// but only when that operator is Operator itself. For 8-2+1, the + call finds 8-2 and returns
  /// false, then the - call makes 6+1, which keeps left-to-right order.
  /// </summary>
  private static bool Evaluate(ref string Expression, string Operator, Func<decimal, decimal, decimal> Evaluator)
  {
   if (Expression == null)
   {
    throw new ArgumentNullException(nameof(Expression), "3d73d03ece990648bda6083b3aa1cd4b");
   }

   if (Operator == null)
   {
    throw new ArgumentNullException(nameof(Operator), "6eb93bc10d0565489faded3307824d0c");
   }

   if (Evaluator == null)
   {
    throw new ArgumentNullException(nameof(Evaluator), "37f87f315f5d284aa2ce1e2566a76f8f");
   }

   var NumberFormat = CultureInfo.CurrentCulture.NumberFormat;
   // The lookbehind stops a negative sign that directly follows a digit from being read as part of
   // the next number.
   var NumberPattern = FormattableString.Invariant(FormattableStringFactory.Create("(?:(?<![0-9]){0})?(?:[0-9]+{1})*[0-9]+(?:{2}[0-9]+)?", Regex.Escape(NumberFormat.NegativeSign), Regex.Escape(NumberFormat.NumberGroupSeparator), Regex.Escape(NumberFormat.NumberDecimalSeparator)));
   var Operators = "*/\\%".Contains(Operator) ? new[] { "*", "/", "\\", "%" } : "+-".Contains(Operator) ? new[] { "+", "-" } : new[] { Operator };
   var Match = Regex.Match(Expression, FormattableString.Invariant(FormattableStringFactory.Create("(?<First>{0})(?<Operator>{1})(?<Second>{2})", NumberPattern, string.Join("|", Array.ConvertAll(Operators, Regex.Escape)), NumberPattern)));

   if (Match.Success && Match.Groups["Operator"].Value == Operator)
   {
    var Capture = Match.Captures[0];
    Expression = Expression.Substring(0, Capture.Index) + Evaluator(decimal.Parse(Match.Groups["First"].Captures[0].Value, CultureInfo.CurrentCulture), decimal.Parse(Match.Groups["Second"].Captures[0].Value, CultureInfo.CurrentCulture)) + Expression.Substring(Capture.Index + Capture.Length);

    return true;
   }
   else
   {
    return false;
   }
  }

  public static string Evaluate(string Expression)
  {
   if (Expression == null)
   {
    throw new ArgumentNullException(nameof(Expression), "af368f637ff5ef4aa90e8cb5355ba21c");
   }

   // Each pass applies one rewrite and starts again, so the else-if order sets precedence:
   // parentheses, then ^, then * / \ %, then + -. For example, 2+3*4 becomes 2+12, then 14.
   while (true)
   {
    // [^()]+ only matches a pair with nothing nested inside, so inner parentheses are resolved
    // first.
    var Match = Regex.Match(Expression, "\\((?<Expression>[^()]+)\\)");

    if (Match.Success)
    {
     var Capture = Match.Captures[0];
     Expression = Expression.Substring(0, Capture.Index) + Evaluate(Match.Groups["Expression"].Captures[0].Value) + Expression.Substring(Capture.Index + Capture.Length);
    }
    else if (Evaluate(ref Expression, "^", (First, Second) => (decimal)Math.Pow((double)First, (double)Second)))
    {
    }
    else if (Evaluate(ref Expression, "*", (First, Second) => First * Second))
    {
    }
    else if (Evaluate(ref Expression, "/", (First, Second) => First / Second))
    {
    }
    else if (Evaluate(ref Expression, "\\", (First, Second) => Math.Floor(First / Second)))
    {
    }
    else if (Evaluate(ref Expression, "%", (First, Second) => First % Second))
    {
    }
    else if (Evaluate(ref Expression, "+", (First, Second) => First + Second))
    {
    }
    else if (Evaluate(ref Expression, "-", (First, Second) => First - Second))
    {
    }
    else
    {
     return Expression;
    }
   }
  }

  /// <summary>
  /// Any exception from evaluation, such as division by zero or a number too large for decimal,
  /// becomes false with a null Result.
  /// </summary>
  public static bool TryEvaluate(string Expression, out string Result)
  {
   if (Expression == null)
   {
    throw new ArgumentNullException(nameof(Expression), "129e5f591903ca4782670edb878441a2");
   }

   try
   {
    Result = Evaluate(Expression);

    return true;
   }
   catch
   {
    Result = null;

    return false;
   }
  }
 }
}
