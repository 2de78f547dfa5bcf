/*
 * A plain data class for one instalment: its document (CodigoLancamento), the payment it splits
 * (CodigoPagamento), wallet, instalment number, due date, value and audit fields.
 */
using System;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>One instalment of a document's payment (TBL_PEDIDOS_PARCELAS, TBL_NOTAS_FATURAMENTO_PARCELAS, ...).</summary>
    public class PagamentoParcela
    {
        public int CodigoLancamento { get; set; }
        /// <summary>
        /// Nullable, so an instalment can exist without a payment line to point to.
        /// </summary>
        public int? CodigoPagamento { get; set; }
        public int? CodigoCarteira { get; set; }
        public int NumeroParcela { get; set; }
        public DateTime DataVencimento { get; set; }
        public decimal Valor { get; set; }
        public int CodigoUsuario { get; set; }
        public int CodigoUsuarioAtualizou { get; set; }
        public DateTime DataCadastro { get; set; }
        public DateTime DataAtualizacao { get; set; }
    }
}
