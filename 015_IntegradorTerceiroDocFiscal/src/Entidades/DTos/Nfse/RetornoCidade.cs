using Newtonsoft.Json;
using System.ComponentModel;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Per-city capabilities as returned by the service. Every property is bound to an explicit
    /// lowercase camelCase key. Each bool says whether that city needs or supports the feature.
    /// </summary>
    public class RetornoCidade
    {
        [JsonProperty("id")]
        public long Id { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("uf")]
        public string Uf { get; set; }

        [JsonProperty("padrao")]
        public string Padrao { get; set; }

        [JsonProperty("certificado")]
        public bool Certificado { get; set; }

        [JsonProperty("multiservicos")]
        public bool Multiservicos { get; set; }

        /// <summary>
        /// When "cancelamento" is missing from the JSON, Populate sets this to true instead of the
        /// bool default of false.
        /// </summary>
        [DefaultValue(true)]
        [JsonProperty("cancelamento", DefaultValueHandling = DefaultValueHandling.Populate)]
        public bool Cancelamento { get; set; }

        [JsonProperty("login")]
        public bool Login { get; set; }

        [JsonProperty("senha")]
        public bool Senha { get; set; }

        [JsonProperty("upload")]
        public bool Upload { get; set; }

        [JsonProperty("sequencial")]
        public bool Sequencial { get; set; }

        [JsonProperty("substituicao")]
        public bool Substituicao { get; set; }

        /// <summary>
        /// Numeric here, while RetornoConsultaNfseDTo reads the same key as a string. Descricao
        /// below is numeric too, though both names suggest text.
        /// </summary>
        [JsonProperty("informacoesComplementares")]
        public long InformacoesComplementares { get; set; }

        [JsonProperty("descricao")]
        public long Descricao { get; set; }
    }
}
