/*
 * Invoice submission reply bound from the documents, message and protocol keys.
 */
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoNfseDTo
    {
        [JsonProperty("documents")]
        public DocumentoNfseDTo[] Documentos { get; set; }

        [JsonProperty("message")]
        public string Message { get; set; }

        [JsonProperty("protocol")]
        public string Protocol { get; set; }

        /// <summary>
        /// Has no attribute, so it binds by name to retorno, ignoring case.
        /// </summary>
        public RetornoDadosNfseDTo Retorno { get; set; }
    }
}
