using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Numero and Cep are long. Leading zeros in a CEP are lost (for example, "01000000" is sent as
    /// 1000000), and a non-digit house number cannot be held. Padrao is a numeric flag: 1 when the
    /// service city equals the tomador's city, otherwise 0. By default, unset long fields go out as
    /// 0.
    /// </summary>
    public class CidadePrestacaoDTo
    {
        /// <summary>
        /// Código da cidade
        /// </summary>
        [JsonProperty("codigo")]
        public long Codigo { get; set; }

        /// <summary>
        /// Descrição do município
        /// </summary>
        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        /// <summary>
        /// Tipo de logradouro {Tabela}
        /// </summary>
        [JsonProperty("tipoLogradouro")]
        public string TipoLogradouro { get; set; }

        /// <summary>
        /// Logradouro da prestação
        /// </summary>
        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }

        /// <summary>
        /// Número do endereço
        /// </summary>
        [JsonProperty("numero")]
        public long Numero { get; set; }

        /// <summary>
        /// Complemento do endereço
        /// </summary>
        [JsonProperty("complemento")]
        public string Complemento { get; set; }

        /// <summary>
        /// Tipo de bairro {Tabela}
        /// </summary>
        [JsonProperty("tipoBairro")]
        public string TipoBairro { get; set; }

        /// <summary>
        /// Bairro da prestação
        /// </summary>
        [JsonProperty("bairro")]
        public string Bairro { get; set; }

        /// <summary>
        /// Estado de prestação
        /// </summary>
        [JsonProperty("estado")]
        public string Estado { get; set; }

        /// <summary>
        /// CEP da prestação
        /// </summary>
        [JsonProperty("cep")]
        public long Cep { get; set; }

        /// <summary>
        /// Preencher com 1 caso o município de Prestação for igual a cidade Tomador. Caso contrário preencher com 0
        /// </summary>
        [JsonProperty("padrao")]
        public long Padrao { get; set; }
    }
}
