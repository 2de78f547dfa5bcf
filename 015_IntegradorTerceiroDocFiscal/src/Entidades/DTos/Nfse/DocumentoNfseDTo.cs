/*
 * Identifies an NFS-e document by its own id, its integration id and the provider, all as strings.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class DocumentoNfseDTo
    {
        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }

        [JsonProperty("prestador")]
        public string Prestador { get; set; }

        [JsonProperty("id")]
        public string Id { get; set; }
    }
}
