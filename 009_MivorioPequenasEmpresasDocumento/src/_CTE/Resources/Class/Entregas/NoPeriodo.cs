using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas
{
    /// <summary>
    /// Nothing here checks that DataInicial is before DataFinal. Only the date part is used, per
    /// the format comments.
    /// </summary>
    public class NoPeriodo
    {
        /// <summary>
        /// Tipo da Entrega (diversos)
        /// </summary>
        public TipoPeriodo TipoPeriodo { get; set; }

        /// <summary>
        /// Data inicial. Formato AAAA-MM-DD.
        /// </summary>
        public DateTime DataInicial { get; set; }

        /// <summary>
        /// Data Final. Formato AAAA-MM-DD.
        /// </summary>
        public DateTime DataFinal { get; set; }

    }
}
