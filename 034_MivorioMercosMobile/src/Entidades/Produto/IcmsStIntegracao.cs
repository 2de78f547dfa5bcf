/*
 * Holds an ICMS-ST rule keyed by NCM code, destination state and an optional fiscal exception
 * name, with its MVA, PMC and ICMS values as decimals.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Produto
{
    public class IcmsStIntegracao
    {
        [JsonProperty("id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        [JsonProperty("codigo_ncm")]
        public string CodigoNcm { get; set; }

        /// <summary>
        /// This is left out on write when null, so a rule without an exception name sends no key.
        /// </summary>
        [JsonProperty("nome_excecao_fiscal", NullValueHandling = NullValueHandling.Ignore)]
        public string NomeExcecaoFiscal { get; set; }

        [JsonProperty("estado_destino")]
        public string EstadoDestino { get; set; }

        [JsonProperty("tipo_st")]
        public string TipoSt { get; set; }

        /// <summary>
        /// These non-nullable decimals read as 0 when absent, so after reading, a missing value and
        /// a real zero cannot be told apart.
        /// </summary>
        [JsonProperty("valor_mva")]
        public decimal ValorMva { get; set; }

        [JsonProperty("valor_pmc")]
        public decimal ValorPmc { get; set; }

        [JsonProperty("icms_credito")]
        public decimal IcmsCredito { get; set; }

        [JsonProperty("icms_destino")]
        public decimal IcmsDestino { get; set; }

        /// <summary>
        /// This property has a getter and a setter, so deserialization can fill it and it
        /// serializes the value that was set.
        /// </summary>
        [JsonProperty("excluido")]
        public bool Excluido { get; set; }

        [JsonProperty("ultima_alteracao", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime? UltimaAlteracao { get; set; }
    }
}
