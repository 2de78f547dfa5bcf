using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Amounts of a service line. The decimal fields are sent as zero when unset.
    /// </summary>
    public class ValorDTo
    {
        /// <summary>
        /// Mapeado para ValorServicos
        /// Id 77
        /// </summary>
        [JsonProperty("servico")]
        public decimal Servico { get; set; }

        /// <summary>
        /// Valor somado de ValorServico com todas as outras Values
        /// </summary>
        [JsonProperty("baseCalculo")]
        public decimal BaseCalculo { get; set; }

        /// <summary>
        /// Mapeado para ValorDeducoes
        /// Id 80
        /// </summary>
        [JsonProperty("deducoes")]
        public decimal Deducoes { get; set; }

        /// <summary>
        /// Mapeado para DescontoCondicionado
        /// Id 89
        /// Desconto de acordo com determinação legal ou financeira
        /// </summary>
        [JsonProperty("descontoCondicionado")]
        public decimal DescontoCondicionado { get; set; }

        /// <summary>
        /// Mapeado para DescontoIncondicionado
        /// Id 90
        /// Desconto real, sem determinação legal ou financeira
        /// </summary>
        [JsonProperty("descontoIncondicionado")]
        public decimal DescontoIncondicionado { get; set; }

        /// <summary>
        /// Somatório de  ValorServico, -Deducoes, -(DescontoCondicionado), - DescontoIncondicionado
        /// </summary>
        [JsonProperty("liquido")]
        public decimal? Liquido { get; set; }

        /// <summary>
        /// Mapeado para Unitario
        /// Id 26
        /// VAlor unitario do serviço
        /// </summary>
        [JsonProperty("unitario")]
        public decimal Unitario { get; set; }

        /// <summary>
        /// Mapeado para OutrasInformacoes
        /// Id 74
        /// </summary>
        [JsonProperty("valorAproximadoTributos")]
        public decimal ValorAproximadoTributos { get; set; }
    }
}
