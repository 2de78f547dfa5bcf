/*
 * Generic response envelope: a success flag, a payload of type T and a list of messages.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class RetornoRequisicao<T>
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("dados")]
        public T Dados { get; set; }

        [JsonProperty("mensagens")]
        public List<string> Mensagens { get; set; }
    }
}
