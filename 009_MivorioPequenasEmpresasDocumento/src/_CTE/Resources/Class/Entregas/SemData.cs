/*
 * Holds only a delivery period type with no date; ComData is the variant that adds one.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    public class SemData
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }

    }
}
