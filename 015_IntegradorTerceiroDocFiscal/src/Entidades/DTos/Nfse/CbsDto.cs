/*
 * CBS totals for deferral and presumed credit. There is no JsonProperty, so the key names come
 * from the contract resolver in use.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CbsDto
    {
        public decimal ValorDiferimento { get; set; }
        public decimal PercentualCreditoPresumido { get; set; }
        public decimal ValorCreditoPresumido { get; set; }
    }
}
