/*
 * The sent side of a conflict, made of the CNPJ and the integration id.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class DadoEnviadoRetornoConflitoDTo
    {
        [JsonProperty("cnpj")]
        public string Cnpj { get; set; }

        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }
    }
}
