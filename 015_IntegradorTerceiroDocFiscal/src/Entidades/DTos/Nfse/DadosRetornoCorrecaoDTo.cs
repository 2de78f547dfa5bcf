/*
 * Reply to a correction, made of an id, a protocol and the raw response.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class DadosRetornoCorrecaoDTo
    {
        public string Id { get; set; }
        public string Protocol { get; set; }
        public string Response { get; set; }
    }
}
