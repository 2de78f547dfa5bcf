/*
 * Email state of one document, with its id, its situation and whether it was sent.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class EmailDocumentoDTo 
    {
        public string Id { get; set; }
        public string Situacao { get; set; }
        public bool Enviado { get; set; }
    }
}
