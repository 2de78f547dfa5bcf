using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Service line of an invoice as sent to the service.
    /// </summary>
    public class ServicoDTo
    {
        /// <summary>
        /// Item da lista de serviços
        /// </summary>
        [JsonProperty("codigo")]
        public string Codigo { get; set; }

        /// <summary>
        /// Mapeado para CodigoDeTributacaoMunicipio
        /// Id 72
        /// Codigo Servico definido pelo municipio
        /// </summary>
        [JsonProperty("codigoTributacao")]
        public string CodigoTributacao { get; set; }

        /// <summary>
        /// Mapeado para Discriminacao
        /// Id 75
        /// </summary>
        [JsonProperty("discriminacao")]
        public string Discriminacao { get; set; }

        /// <summary>
        /// Mapeado para CodigoCnae
        /// Id 72
        /// O município requer a atividade do serviço prestado.
        /// Campo alfanumérico (7);
        /// </summary>
        [JsonProperty("cnae")]
        public string Cnae { get; set; }

        /// <summary>
        /// Mapeado para Descricao
        /// Id 24
        /// Quantidade de Prestação de Servico
        /// </summary>
        [JsonProperty("quantidade")]
        public int Quantidade { get; set; }

        //ISS
        [JsonProperty("iss")]
        public IssDTo Iss { get; set; }

        //Valor
        [JsonProperty("valor")]
        public ValorDTo Valor { get; set; }

        /// <summary>
        /// Withholdings of this line, sent as null when not set.
        /// </summary>
        [JsonProperty("retencao")]
        public RetencaoDTo Retencao { get; set; }

        /// <summary>
        /// Sent as given. Nothing in this class checks the value.
        /// </summary>
        [JsonProperty("responsavelRetencao")]
        public string ResponsavelRetencao { get; set; }

        //Dados da Obra
        [JsonProperty("dadosDaObra")]
        public ObraDTo Obra { get; set; }

        //Id da cidade do serviço (tabela IBGE)
        [JsonProperty("codigoCidadeIncidencia")]
        public string CodigoCidadeIncidencia { get; set; }
    }
}
