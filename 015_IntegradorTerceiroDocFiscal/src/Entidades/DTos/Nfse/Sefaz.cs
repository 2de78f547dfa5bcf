/*
 * Two contributor security-code fields, bound by property name with no attributes.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class Sefaz
    {
        public string IdCodigoSegurancaContribuinte { get; set; }

        public string CodigoSegurancaContribuinte { get; set; }
    }
}
