/*
 * Checks the string calculator Calculation and the per-type parsers and formatters that
 * Interpretation.GetInterpreter hands out, with the invariant culture set before each test. The
 * calculator evaluates brackets first, then operators by precedence, and operators of equal
 * precedence from left to right. Each interpreter accepts arithmetic in place of a literal, fails
 * on results that do not fit its type, and rejects null input by throwing.
 */
using System;
using System.Globalization;
using System.Threading;
using Xunit;

namespace SyveZa.BatchFlow.View.Tests
{
    public class ViewTests
    {
        public ViewTests()
        {
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
        }

        [Fact]
        public void CalculationEvaluatesBracketsFirstThenOperatorsByPrecedence()
        {
            Assert.Equal("14", Calculation.Evaluate("2*(3+4)"));
            Assert.Equal("11", Calculation.Evaluate("3+2*4"));
            // / divides exactly (7/2 is 3.5), \ divides as whole numbers (3), and % gives the
            // remainder (1).
            Assert.Equal("3.5", Calculation.Evaluate("7/2"));
            Assert.Equal("3", Calculation.Evaluate("7\\2"));
            Assert.Equal("1", Calculation.Evaluate("7%2"));
            Assert.Equal("-2", Calculation.Evaluate("3-5"));
            // Text that is not an expression is returned as it stands.
            Assert.Equal("abc", Calculation.Evaluate("abc"));
        }

        [Fact]
        public void CalculationWorksOperatorsOfEqualPrecedenceLeftToRight()
        {
            // Working from left to right, 1-2+3 is (1-2)+3 = 2, not 1-5 = -4; likewise 8/2*2 is 8,
            // not 2.
            Assert.Equal("2", Calculation.Evaluate("1-2+3"));
            Assert.Equal("8", Calculation.Evaluate("8/2*2"));
        }

        [Fact]
        public void TryEvaluateFailsOnDivisionByZeroAndRejectsNull()
        {
            string result;
            Assert.True(Calculation.TryEvaluate("1,000+1", out result));
            Assert.Equal("1001", result);
            // Division by zero makes TryEvaluate return false and set the result to null.
            Assert.False(Calculation.TryEvaluate("1/0", out result));
            Assert.Null(result);
            Assert.Throws<ArgumentNullException>(() => Calculation.TryEvaluate(null, out result));
        }

        [Fact]
        public void InterpretersParseArithmeticAndFormatByTheCulture()
        {
            decimal d;
            // 3+4.005 is 7.005, and doubling it gives 14.01.
            Assert.True(Interpretation.GetInterpreter<decimal>().TryParse("2*(3+4.005)", out d));
            Assert.Equal(14.01m, d);
            Assert.Equal("1,234.50", Interpretation.GetInterpreter<decimal>().Format(1234.5m));
            Assert.False(Interpretation.GetInterpreter<decimal>().TryParse("x", out d));
            Assert.Equal(0m, d);

            int i;
            Assert.True(Interpretation.GetInterpreter<int>().TryParse("6/2", out i));
            Assert.Equal(3, i);
            // 7/2 is 3.5, which is no int, so the parse fails instead of truncating.
            Assert.False(Interpretation.GetInterpreter<int>().TryParse("7/2", out i));
            long l;
            // A product of about 10^22 does not fit a long, so the parse fails.
            Assert.False(Interpretation.GetInterpreter<long>().TryParse("99999999999*99999999999", out l));

            Guid g;
            Assert.False(Interpretation.GetInterpreter<Guid>().TryParse("nope", out g));
            Assert.Equal(Guid.Empty, Interpretation.GetInterpreter<Guid>().Empty);
            string s;
            Assert.True(Interpretation.GetInterpreter<string>().TryParse("text", out s));
            Assert.Throws<ArgumentNullException>(() => Interpretation.GetInterpreter<bool>().TryParse(null, out bool _));
            // double has no interpreter, so asking for one throws.
            Assert.Throws<InvalidOperationException>(() => Interpretation.GetInterpreter<double>());
        }
    }
}
