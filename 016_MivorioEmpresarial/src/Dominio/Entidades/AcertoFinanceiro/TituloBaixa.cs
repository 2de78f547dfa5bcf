namespace Mivorio.Empresarial.Dominio.Entidades.AcertoFinanceiro
{
    /// <summary>
    /// The settlement of one instalment that the financial settlement screen (frmAcertoFinanceiro)
    /// writes to the receivable or payable settlement table (CD_LANCAMENTO, NR_PARCELA, VL_PAGAMENTO...).
    /// </summary>
    public class TituloBaixa
    {
        public int CodigoLancamento { get; set; }
        public int NumeroParcela { get; set; }
        public int? CodigoConvenio { get; set; }
        public string CodigoContaContabil { get; set; }
        public int CodigoContaCorrente { get; set; }
        public int CodigoHistorico { get; set; }
        public int CodigoMoeda { get; set; }
        public int? CodigoFormaPagamento { get; set; }
        public int? CodigoTabelaContabil { get; set; }
        public string Observacoes { get; set; }
        public decimal ValorCotacao { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal ValorJurosMensal { get; set; }
        public decimal ValorMultaMensal { get; set; }
        public decimal ValorOutrasDeducoes { get; set; }
        public decimal ValorOutrosAcrescimos { get; set; }
        public decimal ValorPagamento { get; set; }
        public decimal ValorVariacaoMoeda { get; set; }
    }
}
