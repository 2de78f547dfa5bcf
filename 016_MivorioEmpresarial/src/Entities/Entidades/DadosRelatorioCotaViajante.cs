using System;

namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>
    /// A traveller allowance of an invoice with its product, as the full allowance report
    /// (rel_CotaViajanteCompleto) prints it from TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE and its products.
    /// </summary>
    public class DadosRelatorioCotaViajante
    {
        public int CodigoCota { get; set; }
        public int CodigoLancamento { get; set; }
        public int CodigoEntidade { get; set; }
        public string NomeEntidade { get; set; }
        public string NomeViajante { get; set; }
        public DateTime? DataUltimaVenda { get; set; }
        public decimal ValorSaldo { get; set; }
        public int CodigoProduto { get; set; }
        public string DescricaoProduto { get; set; }
        public decimal Quantidade { get; set; }
    }
}
