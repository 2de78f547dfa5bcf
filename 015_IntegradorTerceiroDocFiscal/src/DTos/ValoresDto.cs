/*
 * Amounts block of the IBS/CBS payload. It holds the base, three rates and three tax values, then
 * the referenced operations, tax classification and summary. Every property has an explicit Order
 * from 1 to 10, so Newtonsoft writes the keys in exactly that sequence whatever the declaration
 * order. A new property without Order would default to -1 and be written ahead of all of them.
 */
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class ValoresDto
    {
        [JsonProperty("baseCalculo", Order = 1)]
        public decimal BaseCalculo { get; set; }

        [JsonProperty("aliquotaIbsMunicipal",Order = 2)]
        public decimal AliquotaIbsMunicipal { get; set; }

        [JsonProperty("aliquotaIbsEstadual", Order = 3)]
        public decimal AliquotaIbsEstadual { get; set; }

        [JsonProperty("aliquotaCbs", Order = 4)]
        public decimal AliquotaCbs { get; set; }

        [JsonProperty("valorIbsMunicipal", Order = 5)]
        public decimal ValorIbsMunicipal { get; set; }

        [JsonProperty("valorIbsEstadual", Order = 6)]
        public decimal ValorIbsEstadual { get; set; }

        [JsonProperty("valorCbs", Order = 7)]
        public decimal ValorCbs { get; set; }

        [JsonProperty("operacao", Order = 8)]
        public OperacaoDTo Operacao { get; set; }

        [JsonProperty("tributacao", Order = 9)]
        public TributacaoDTo Tributacao { get; set; }

        [JsonProperty("resumo", Order = 10)]
        public ResumoDto Resumo { get; set; }
    }
}
