/*
 * Holds a cancellation request as JSON through Newtonsoft.Json. It extends NotasTransmissao, so
 * the payload carries all of that class's keys plus the five declared here.
 */
using Newtonsoft.Json;

using Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Cancelamento
{
    public class NotaCancelamento : NotasTransmissao
    {
        [JsonProperty("numeroNota")]
        public string NumeroNota { get; set; }

		[JsonProperty("motivoCancelamento")]
		public string MotivoCancelamento { get; set; }

        [JsonProperty("codigoVerificacao")]
        public string CodigoVerificacao { get; set; }

        /// <summary>
        /// This is an int, so a payload without this key deserializes to 0.
        /// </summary>
        [JsonProperty("tipoCancelamento")]
        public int TipoCancelamento { get; set; }

        [JsonProperty("protocolo")]
        public string Protocolo { get; set; }
	}
}
