using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>
    /// The instalment surcharge of a payment method (TBL_FINANCEIRO_FORMAS_PAGAMENTO: a fixed value
    /// or a percentage added to the instalments), as the quotation's instalment adjustment reads it.
    /// </summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO")]
    public class FinanceiroFormasPagamento
    {
        [Column("CD_FORMA_PAGAMENTO"), PrimaryKey]
        public int cdFormaPagamento { get; set; }

        /// <summary>The accounting table the method's PDV receipts are posted with (CD_TABELA_CONTABIL_PDV).</summary>
        [Column("CD_TABELA_CONTABIL_PDV")]
        public int? cdTabelaContabilPdv { get; set; }

        [Column("VL_ADICIONAL_PARCELAS")]
        public decimal vlAdicionalParcelas { get; set; }

        [Column("PR_ADICIONAL_PARCELAS")]
        public decimal prAdicionalParcelas { get; set; }
    }
}
