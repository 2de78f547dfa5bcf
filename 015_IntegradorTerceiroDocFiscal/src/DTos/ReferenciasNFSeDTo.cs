/*
 * One referenced NFS-e, with ChaveNFSe sent under the key chave.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class ReferenciasNFSeDTo
    {
        [JsonProperty("chave")]
        public string ChaveNFSe { get; set; }
    }
}
