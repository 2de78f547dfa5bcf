/*
 * Header set for a company webhook, holding only an Authorization value.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class Headers
    {
        public string Authorization { get; set; }
    }
}
