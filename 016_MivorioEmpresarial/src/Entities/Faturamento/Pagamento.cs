using System;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>
    /// One payment of a sales document (a line of TBL_PEDIDOS_FORMAS_PAGAMENTO,
    /// TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO, ...): a payment term and wallet with the value it pays;
    /// its instalments carry its code (CD_PAGAMENTO).
    /// </summary>
    public class Pagamento
    {
        public int Codigo { get; set; }
        public int CodigoLancamento { get; set; }
        public int CodigoFormaPagamento { get; set; }
        public int? CodigoCarteira { get; set; }
        public decimal Valor { get; set; }
        public decimal ValorMoeda { get; set; }

        /// <summary>The currency the payment is in (CD_MOEDA); null for the local currency.</summary>
        public int? CodigoMoeda { get; set; }

        public BD.Enumeradores.TipoPagamento TipoPagamento { get; set; }
        public int CodigoUsuario { get; set; }
        public int CodigoUsuarioAtualizou { get; set; }
        public DateTime DataCadastro { get; set; }
        public DateTime DataAtualizacao { get; set; }

        /// <summary>The payment took the document header's term (the screens' automatic payment).</summary>
        public bool UtilizouFormaPagamentoCabecalho { get; set; }

        /// <summary>The term's description (DS_FORMA_PAGAMENTO), when read back.</summary>
        public string DescricaoFormaPagamento { get; set; }
    }
}
