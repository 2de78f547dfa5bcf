/*
 * Checks a formula's value and NaN for malformed input.
 */
using Xunit;

namespace Tecnologia.Application.Services.Tests
{
    public class MathParserServiceTests
    {
        private readonly MathParserService _servico = new MathParserService();

        [Fact]
        public void ResolveFormula()
        {
            // (2+3)*2^2 = 20, /8 = 2.5, *4 = 10, plus sqrt(0.25) = 0.5 gives 10.5, compared to ten
            // decimal places.
            Assert.Equal(10.5, _servico.Resolve("(2 + 3) * 2^2 / 8 * 4 + sqrt(0.25)"), 10);
        }

        [Fact]
        public void FormulaInvalidaDaNaN()
        {
            Assert.True(double.IsNaN(_servico.Resolve("2 + * 3")));
        }
    }
}
