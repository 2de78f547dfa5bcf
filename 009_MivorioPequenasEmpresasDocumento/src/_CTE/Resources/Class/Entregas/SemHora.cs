/*
 * Holds only a period type with no time; ComHora is the variant that adds a programmed time.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    public class SemHora
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }
    }
}
