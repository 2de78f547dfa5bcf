namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Invoice totals; the values are set by callers, and nothing here computes or checks them.
    /// </summary>
    public class TotalNotaFiscal
    {
        /// <summary>
        /// Valor total da BC do ICMS
        /// </summary>
        public decimal ValorBaseCalculoICMS { get; set; }

        /// <summary>
        /// Valor Total do ICMS.
        /// </summary>
        public decimal ValorTotalICMS { get; set; }

        /// <summary>
        /// Valor Total do ICMS desonerado
        /// </summary>
        public decimal ValorTotalICMSDesonerado { get; set; }

        /// <summary>
        /// Valor total da BC do ICMS-ST
        /// </summary>
        public decimal ValorBaseCalculoICMSSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Valor Total do ICMS-ST
        /// </summary>
        public decimal ValorTotalICMSSubsituicaoTributaria { get; set; }

        /// <summary>
        /// Valor Total dos produtos e serviços
        /// </summary>
        public decimal ValorTotalProdutosServicos { get; set; }

        /// <summary>
        /// Valor Total do Frete
        /// </summary>
        public decimal ValorTotalFrete { get; set; }

        /// <summary>
        /// Valor Total do Seguro
        /// </summary>
        public decimal ValorTotalSeguro { get; set; }

        /// <summary>
        /// Valor Total do Desconto
        /// </summary>
        public decimal ValorTotalDesconto { get; set; }

        /// <summary>
        /// Valor Total do II
        /// </summary>
        public decimal ValorTotalImportacao { get; set; }

        /// <summary>
        /// Valor Total do IPI
        /// </summary>
        public decimal ValorTotalIPI { get; set; }

        /// <summary>
        /// Valor do PIS
        /// </summary>
        public decimal ValorPIS { get; set; }

        /// <summary>
        /// Valor do COFINS
        /// </summary>
        public decimal ValorCOFINS { get; set; }

        /// <summary>
        /// Outras Despesas acessórias
        /// </summary>
        public decimal ValorOutrasDespesas { get; set; }

        /// <summary>
        /// Valor Total da NF
        /// </summary>
        public decimal ValorTotal { get; set; }

        /// <summary>
        /// Valor aproximado total de tributos
        /// </summary>
        public decimal ValorTotalTributos { get; set; }
    } 
}
