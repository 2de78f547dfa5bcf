/*
 * Maps the JSON answer to an attachment upload: a success flag, messages and the id given to the
 * stored attachment.
 */
using Newtonsoft.Json;

namespace VelmeZa.Entities.Arquivos
{
    public sealed class InserirAnexoDocumentoResponse
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagens { get; set; }

        [JsonProperty("dados")]
        public Dados Dados { get; set; }
    }

    public sealed class Dados
    {
        /// <summary>
        /// The JSON key "id" is exposed as AnexoId and kept as a string.
        /// </summary>
        [JsonProperty("id")]
        public string AnexoId { get; set; }
    }
}
