using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Payment term (TBL_FINANCEIRO_FORMAS_PAGAMENTO): the columns the sales screens read back from the term's validation.</summary>
    public partial class FormaPagamento
    {
        [Column("NR_METODO_INDICE_VENDA")]
        public int MetodoIndiceVenda { get; set; }

        [Column("PR_INDICE_VENDA")]
        public decimal PercentualIndiceVenda { get; set; }

        /// <summary>The term allows the instalment check of the financial settings' method 2.</summary>
        [Column("X_VERIFICA_PARCELAS")]
        public bool VerificaParcelas { get; set; }

        /// <summary>The invoice's receivables are raised against the card operator (CD_ENTIDADE_TEF), less its fee.</summary>
        [Column("X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA")]
        public bool GerarContasReceberEntidadeTefNotaFiscal { get; set; }

        [Column("PR_ADMINISTRADORA_TEF")]
        public decimal PercentualAdministradoraCartao { get; set; }

        [Column("X_DESCONTA_RETENCAO_PARCELAS")]
        public bool DescontarRetencaoParcelas { get; set; }

        [Column("X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA")]
        public bool DescontarRetencaoPrimeiraParcela { get; set; }
    }
}
