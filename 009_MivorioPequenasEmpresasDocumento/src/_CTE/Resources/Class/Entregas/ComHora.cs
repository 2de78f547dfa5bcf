using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    /// <summary>
    /// HoraProgramad is a DateTime, so its date part is also stored.
    /// </summary>
    public class ComHora
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }

        /// <summary>
        /// Hora programada. Formato DataHora.
        /// </summary>
        public DateTime HoraProgramad { get; set; }
    }
}
