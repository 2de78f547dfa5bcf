using System;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// What a due-date calculation (Servico.CalculoDataVencimento) works from: the customer or supplier
    /// and the agreement whose payment days apply, the payment term, and the date the days count from.
    /// </summary>
    public class CalculoDataVencimentoOpcoes
    {
        public long CodigoCliente { get; set; }

        public long CodigoConvenio { get; set; }

        public long CodigoFormaPagamento { get; set; }

        public DateTime DataBaseVencimento { get; set; }

        /// <summary>True when the first due date is checked against the payment term's first due day.</summary>
        public bool ValidarPrimeiroDiaVencimentoFormaPagamento { get; set; }
    }
}
