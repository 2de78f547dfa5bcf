/*
 * Generic envelope that Newtonsoft.Json fills from a response's mensagens, sucesso and dados
 * fields.
 */
using Newtonsoft.Json;

namespace VelmeZa.Entities
{
    public class ApiResponseBase<T>
    {
        [JsonProperty("mensagens")]
        public string Mensagens { get; set; }

        /// <summary>
        /// Stays false when the JSON has no sucesso field.
        /// </summary>
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; } = false;

        [JsonProperty("dados")]
        public T Dados { get; set; }
    }
}
