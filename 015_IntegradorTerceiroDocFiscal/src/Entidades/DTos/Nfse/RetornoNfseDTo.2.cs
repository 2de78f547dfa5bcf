using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Retorno has no JsonProperty, so it binds by its own name.
    /// </summary>
    public class RetornoNfseDTo
    {
        [JsonProperty("documents")]
        public DocumentoNfseDTo[] Documentos { get; set; }

        [JsonProperty("message")]
        public string Message { get; set; }

        [JsonProperty("protocol")]
        public string Protocol { get; set; }

        public RetornoDadosNfseDTo Retorno { get; set; }
    }
}
