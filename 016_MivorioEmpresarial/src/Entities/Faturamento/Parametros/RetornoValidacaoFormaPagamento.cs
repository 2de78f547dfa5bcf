using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;

namespace Mivorio.Empresarial.Entities.Faturamento.Parametros
{
    /// <summary>
    /// The document whose payment term is validated (filled by the screen) and what the validation
    /// gives back: the payment term, the document with its discount as the term allows it, whether
    /// the instalments are recalculated without asking, and the term's discount settings.
    /// </summary>
    public class RetornoValidacaoFormaPagamento
    {
        public LancamentoFaturamento Lancamento { get; set; }
        public OrigemPagamento OrigemPagamento { get; set; }
        public int CodigoUsuarioLogado { get; set; }
        public OperacaoLancamento Operacao { get; set; }

        public BD.Tabelas.FormaPagamento FormaPagamento { get; set; }

        /// <summary>True when the financial settings recalculate the instalments on a change of term.</summary>
        public bool RecalcularParcelas { get; set; }

        /// <summary>The number of value-range discounts of the term (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS); not 0 when the term sets the discount.</summary>
        public int UtilizaDescontoFormaPagamento { get; set; }

        /// <summary>False when the term sets the discount, so the items' discount fields are closed.</summary>
        public bool HabilitarDescontoItem { get; set; }
    }
}
