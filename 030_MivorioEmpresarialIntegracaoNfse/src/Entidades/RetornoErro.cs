/*
 * Body parsed on any non-200 response. The first and last Errors entries become the message and
 * RetornoErro of ApiRetornoExcecao.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades
{
    public class RetornoErro
    {
        [JsonProperty("success")]
        public bool Success { get; set; }
        [JsonProperty("errors")]
        public List<string> Errors { get; set; }
    }
}
