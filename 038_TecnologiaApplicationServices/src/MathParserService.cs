/*
 * Evaluates a math expression given as text with mXparser and returns the result; invalid syntax
 * yields NaN instead of throwing.
 */
using Tecnologia.Application.Interfaces;
using Tecnologia.Infra.Framework.LifecycleAbstractions;
using org.mariuszgromada.math.mxparser;

namespace Tecnologia.Application.Services
{
    public class MathParserService : IMathParserService, IScopedDependency
    {
        public double Resolve(string expression)
        {
            return new Expression(expression).calculate();
        }
    }
}
