using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    /// <summary>
    /// Schedule with a set date. DataProgramada also carries a time.
    /// </summary>
    public class ComData
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }

        /// <summary>
        /// Data programada. Formato DataHora.
        /// </summary>
        public DateTime DataProgramada { get; set; }
    }
}
