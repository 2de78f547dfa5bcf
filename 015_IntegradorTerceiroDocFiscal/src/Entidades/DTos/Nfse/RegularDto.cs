/*
 * Effective rates and values for estadual IBS, municipal IBS and CBS under regular taxation. The
 * key names come from the contract resolver.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RegularDto
    {
        public decimal AliquotaEfetivaEstadual { get; set; }
        public decimal AliquotaEfetivaMunicipal { get; set; }
        public decimal ValorIbsMunicipal { get; set; }
        public decimal ValorIbsEstadual { get; set; }
        public decimal AliquotaEfetivaCbs { get; set; }
        public decimal ValorCbs { get; set; }
    }
}
