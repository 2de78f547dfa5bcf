/*
 * Maps a promotion with name, slug, date range and a list of rule items of type
 * MaterialPromocaoIntegracao.
 */
using Mivorio.MercosMobile.Entidades.Promocao;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Financeiro
{
    public class PromocaoIntegracao
    {
        /// <summary>
        /// Null is left out of the JSON, so the representada_id key is sent only when a value is
        /// set.
        /// </summary>
        [JsonProperty(PropertyName = "representada_id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoCliente { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string Nome { get; set; }

        [JsonProperty(PropertyName = "slug")]
        public string UrlPromocao { get; set; }

        /// <summary>
        /// Dates are plain strings and pass into the JSON as given, with no format check here.
        /// </summary>
        [JsonProperty(PropertyName = "data_inicial")]
        public string DataInicial { get; set; }

        [JsonProperty(PropertyName = "data_final")]
        public string DataFinal { get; set; }

        [JsonProperty(PropertyName = "excluido", NullValueHandling = NullValueHandling.Ignore)]
        public bool? Excluido { get; set; }

        [JsonProperty(PropertyName = "regras")]
        public List<MaterialPromocaoIntegracao> MateriaisPromocao { get; set; }
    }
}
