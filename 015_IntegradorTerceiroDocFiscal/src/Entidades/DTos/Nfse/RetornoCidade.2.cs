using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// City capabilities as the service reports them; each bool says whether that city needs or
    /// supports the feature.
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
        /// These two are numeric in the reply even though their names suggest text.
        /// </summary>
        [JsonProperty("informacoesComplementares")]
        public long InformacoesComplementares { get; set; }
        [JsonProperty("descricao")]
        public long Descricao { get; set; }
    }
}
