using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    /// <summary>
    /// Nothing here checks that HoraInicial is before HoraFinal.
    /// </summary>
    public class NoIntervalo
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }

        /// <summary>
        /// Hora inicial. Formato DataHora.
        /// </summary>
        public DateTime HoraInicial { get; set; }

        /// <summary>
        /// Hora Final. Formato DataHora.
        /// </summary>
        public DateTime HoraFinal { get; set; }

    }
}
