// Stand-in for org.mariuszgromada.math.mxparser.Expression of the mXparser library (assembly
// MathParser.org-mXparser), which no registry here serves. Only what the project calls: the
// constructor taking the expression text and calculate(). The evaluation is handed to NCalc;
// '^' (power here) is given to NCalc as '**', and an expression that does not evaluate gives NaN.
using System;
using System.Globalization;
using NCalc;

namespace org.mariuszgromada.math.mxparser
{
    public class Expression
    {
        private readonly string expressionString;

        public Expression(string expressionString)
        {
            this.expressionString = expressionString;
        }

        public double calculate()
        {
            if (string.IsNullOrWhiteSpace(expressionString)) return double.NaN;

            try
            {
                var expression = new NCalc.Expression(expressionString.Replace("^", "**"),
                    ExpressionOptions.IgnoreCaseAtBuiltInFunctions);
                return Convert.ToDouble(expression.Evaluate(), CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return double.NaN;
            }
        }
    }
}
