/*
 * IBS totals: the overall value, municipal and estadual deferred values, and presumed credit. The
 * key names follow the contract resolver because no JsonProperty is set.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class IbsDto
    {
        public decimal Valor { get; set; }
        public decimal ValorDiferimentoMunicipal { get; set; }
        public decimal ValorDiferimentoEstadual { get; set; }
        public decimal PercentualCreditoPresumido { get; set; }
        public decimal ValorCreditoPresumido { get; set; }
    }
}
