/*
 * Query-string part of a company webhook, holding a single propertyName value.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class TextoConsulta
    {
        public string propertyName { get; set; }
    }
}
