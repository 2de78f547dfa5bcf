/*
 * Maps a payment condition to and from JSON through Newtonsoft attributes. The nullable id and
 * last-change time carry Ignore, so when null they are left out on write, and a JSON null leaves
 * them untouched on read.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Financeiro
{
    public class CondicaoPagamentoIntegracao
    {
        [JsonProperty(PropertyName = "id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string Nome { get; set; }

        [JsonProperty(PropertyName = "valor_minimo")]
        public decimal ValorMinimo { get; set; }

        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }

        [JsonProperty(PropertyName = "ultima_alteracao", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime? DataUltimaAlteracao { get; set; }
    }
}
