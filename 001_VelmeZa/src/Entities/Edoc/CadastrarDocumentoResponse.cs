/*
 * Maps the JSON answer to a document registration: success flag, messages, and the numeric id of
 * the new document.
 */
using Newtonsoft.Json;

namespace VelmeZa.Entities.Edoc
{
    public class CadastrarDocumentoResponse
    {
        [JsonProperty("dados")]
        public DadosCadastrarDocumento Dados { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagem { get; set; }

        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }
    }

    public class DadosCadastrarDocumento
    {
        /// <summary>
        /// An absent "dados" leaves Dados null, so callers must check it before reading CodigoId.
        /// </summary>
        [JsonProperty("id")]
        public int CodigoId { get; set; }
    }
}
