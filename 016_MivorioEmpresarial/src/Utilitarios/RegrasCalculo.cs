using System;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Calculation rules shared by the invoice screens.</summary>
    public class RegrasCalculo
    {
        /// <summary>
        /// Rounds to <paramref name="casasDecimais"/> places by ABNT NBR 5891: a dropped part below
        /// half goes down, above half goes up, and exactly half keeps an even last digit
        /// (2.345 gives 2.34, 2.355 gives 2.36).
        /// </summary>
        public static decimal ArredondamentoAbnt(decimal valor, int casasDecimais)
        {
            return Math.Round(valor, casasDecimais, MidpointRounding.ToEven);
        }
    }
}
