// Stand-in for MSScriptControl.ScriptControl (the Microsoft Script Control COM host, which no registry
// serves). Only what 026 calls: Language and Eval of an arithmetic expression (a price rule whose
// placeholders the caller has already replaced by numbers). The evaluation is handed to NCalc; the
// VBScript power operator '^' goes to NCalc as '**'. An expression that does not evaluate throws, as
// the script host does, so the caller's Catch runs.
using System;
using NCalc;

namespace MSScriptControl
{
    public class ScriptControl
    {
        public string Language { get; set; } = "VBScript";

        public object Eval(string expression)
        {
            if (string.IsNullOrWhiteSpace(expression))
                throw new ArgumentException("Expressão vazia.", nameof(expression));

            var parsed = new Expression(expression.Replace("^", "**"), ExpressionOptions.IgnoreCaseAtBuiltInFunctions);
            if (parsed.HasErrors())
                throw new FormatException(parsed.Error?.Message ?? "Expressão inválida.");
            return parsed.Evaluate();
        }
    }

    public class ScriptControlClass : ScriptControl
    {
    }
}
