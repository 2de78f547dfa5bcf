/*
 * The data payload of RetornoRequisicao<Retorno> returned by Emitir, Cancelar and Consultar. It
 * holds per-RPS results in Rps and server messages in Mensagens.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Retorno.Emissao
{
    public class Retorno
    {
        [JsonProperty("tipo")]
        public long Tipo { get; set; }
        [JsonProperty("ultimoLote")]
        public string UltimoLote { get; set; }
        [JsonProperty("requisicaoId")]
        public long RequisicaoId { get; set; }
        /// <summary>
        /// Missing keys leave these lists null, so callers must check before iterating.
        /// </summary>
        [JsonProperty("rps")]
        public List<Rps> Rps { get; set; }
        [JsonProperty("mensagens")]
        public List<Mensagem> Mensagens { get; set; }
    }
}
