/*
 * Same envelope as RetornoRequisicao but with Dados as a List<T>, for payloads that are lists.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class RetornoRequisicaoDadosLista<T>
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("dados")]
        public List<T> Dados { get; set; }

        [JsonProperty("mensagens")]
        public List<string> Mensagens { get; set; }
    }
}
