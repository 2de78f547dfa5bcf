using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// The filter of the bank reconciliation screen: the company's current account and the period
    /// of the statement, reconciled or not.
    /// </summary>
    public class FiltrosConciliacaoFinanceira
    {
        public int cdEmpresa { get; set; }
        public int cdFilial { get; set; }
        public int? cdContaCorrente { get; set; }
        public DateTime? dtInicial { get; set; }
        public DateTime? dtFinal { get; set; }
        public bool isConciliado { get; set; }
    }
}
