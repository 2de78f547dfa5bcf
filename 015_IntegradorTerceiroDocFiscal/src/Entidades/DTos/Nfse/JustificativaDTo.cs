/*
 * Carries a justification text as one string.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class JustificativaDTo
    {
        public string Justificativa { get; set; }
    }
}
