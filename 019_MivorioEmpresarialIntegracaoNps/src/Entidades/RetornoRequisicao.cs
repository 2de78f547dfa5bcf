/*
 * Generic response envelope for every NPS call: the payload, a success flag, and any messages from
 * the server.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNps.Entidades
{
    public class RetornoRequisicao<T>
    {
        [JsonProperty("dados")]
        public T Data { get; set; }

        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public List<string> Mensagens { get; set; }
    }
}
