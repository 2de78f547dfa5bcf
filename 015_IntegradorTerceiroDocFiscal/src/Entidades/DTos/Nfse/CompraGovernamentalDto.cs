/*
 * Percentages and values of municipal IBS, estadual IBS and CBS for a government purchase. With no
 * JsonProperty, the key names come from the contract resolver.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CompraGovernamentalDto
    {
        public decimal PercentualIbsMunicipal { get; set; }
        public decimal ValorIbsMunicipal { get; set; }
        public decimal PercentualIbsEstadual { get; set; }
        public decimal ValorIbsEstadual { get; set; }
        public decimal PercentualCbs { get; set; }
        public decimal ValorCbs { get; set; }
    }
}
