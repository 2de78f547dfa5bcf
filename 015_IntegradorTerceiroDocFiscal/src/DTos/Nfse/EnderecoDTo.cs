using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Shared address shape, also reused by ObraDTo. The JsonProperty names fix the wire keys.
    /// </summary>
    public class EnderecoDTo
    {
        [JsonProperty("descricaoCidade")]
        public string DescricaoCidade { get; set; }

        /// <summary>
        /// Int64, so leading zeros are dropped: a CEP of 01000000 is stored and sent as 1000000.
        /// </summary>
        [JsonProperty("cep")]
        public Int64 Cep { get; set; }

        /// <summary>
        /// Tabela: Tipos de Logradouro
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("tipoLogradouro")]
        public string TipoLogradouro { get; set; }
        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }

        /// <summary>
        /// Tabela: Tipos de Bairro
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("tipoBairro")]
        public string TipoBairro { get; set; }
        /// <summary>
        /// Numeric city code. By default, an unset value goes out as 0.
        /// </summary>
        [JsonProperty("codigoCidade")]
        public Int64 CodigoCidade { get; set; }
        /// <summary>
        /// Free-text string, sent as given.
        /// </summary>
        [JsonProperty("complemento")]
        public string Complemento { get; set; }

        /// <summary>
        /// Tabela: UF
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("estado")]
        public string Estado { get; set; }

        /// <summary>
        /// Compreende os dígitos passados na propriedade "numero" de "prestador.endereco"
        /// </summary>
        [JsonProperty("numero")]
        public Int64 Numero { get; set; }

        /// <summary>
        /// Bairro is free text, while TipoBairro is a code from a table.
        /// </summary>
        [JsonProperty("bairro")]
        public string Bairro { get; set; }

        /// <summary>
        /// Tabela: Lista de Código do País
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("codigoPais")]
        public string CodigoPais { get; set; }

        /// <summary>
        /// Tabela: Lista de Código do País
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("descricaoPais")]
        public string DescricaoPais { get; set; }
    }
}
