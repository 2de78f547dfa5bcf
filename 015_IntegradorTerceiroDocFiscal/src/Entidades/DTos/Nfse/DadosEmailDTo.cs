/*
 * Wraps an array of per-document email status records.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class DadosEmailDTo
    {
        public  EmailDocumentoDTo [] Documents { get; set; }
    }
}
