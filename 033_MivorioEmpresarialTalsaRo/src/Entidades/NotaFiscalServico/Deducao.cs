/*
 * Describes one deduction applied to a service invoice, mapped by Newtonsoft under JSON keys equal
 * to the property names.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Deducao
    {
        [JsonProperty("TipoDeducao")]
        public string TipoDeducao { get; set; }

        [JsonProperty("DescricaoDeducao")]
        public string DescricaoDeducao { get; set; }

        [JsonProperty("CpfCnpjFornecedor")]
        public string CpfCnpjFornecedor { get; set; }

        /// <summary>
        /// Nullable, so an unset date is null rather than DateTime.MinValue.
        /// </summary>
        [JsonProperty("DataEmissao")]
        public DateTime? DataEmissao { get; set; }

        /// <summary>
        /// Amounts travel as strings; their number format is whatever the caller puts in.
        /// </summary>
        [JsonProperty("ValorDedutivel")]
        public string ValorDedutivel { get; set; }

        [JsonProperty("ValorUtilizadoDeducao")]
        public string ValorUtilizadoDeducao { get; set; }

        [JsonProperty("IdentificacaoDocumentoDeducao")]
        public IdentificacaoDocumentoDeducao IdentificacaoDocumentoDeducao { get; set; }
    }
}
