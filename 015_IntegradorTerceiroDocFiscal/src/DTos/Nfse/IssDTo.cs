using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Retido, Valor and ValorRetido are independent fields, so setting Retido does not fill
    /// ValorRetido. SituacaoTributaria is 1 when the ISS is collected in the municipality and
    /// appears on the payment guide, otherwise 0. TipoTributacao and Exigibilidade are int codes
    /// and go out as 0 when unset.
    /// </summary>
    public class IssDTo
    {
        /// <summary>
        /// Tipo de tributação do ISS
        /// </summary>
        [JsonProperty(propertyName: "tipoTributacao")]
        public int TipoTributacao { get; set; }

        /// <summary>
        /// Exigibilidade do ISS
        /// </summary>
        [JsonProperty(propertyName: "exigibilidade")]
        public int Exigibilidade { get; set; }

        /// <summary>
        /// Informa se o ISS será retido
        /// </summary>
        [JsonProperty(propertyName: "retido")]
        public bool Retido { get; set; }

        /// <summary>
        /// Alíquota do imposto
        /// </summary>
        [JsonProperty(propertyName: "aliquota")]
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Valor do imposto
        /// </summary>
        [JsonProperty(propertyName: "valor")]
        public decimal Valor { get; set; }

        /// <summary>
        /// Valor do iss retido
        /// </summary>
        [JsonProperty(propertyName: "valorRetido")]
        public decimal ValorRetido { get; set; }

        /// <summary>
        /// Processo de suspensão
        /// </summary>
        [JsonProperty(propertyName: "processoSuspensao")]
        public string ProcessoSuspensao { get; set; }

        /// <summary>
        /// Informar 1 caso o Imposto ISS é Recolhido no Município e constar na Guia de Arrecadação, caso contrário informar 0
        /// </summary>
        [JsonProperty(propertyName: "situacaoTributaria")]
        public int SituacaoTributaria { get; set; }
    }
}
