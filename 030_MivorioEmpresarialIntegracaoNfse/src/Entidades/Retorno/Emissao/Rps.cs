/*
 * Result for one RPS inside Retorno.Rps, covering the issued note number, protocol, links, raw XML
 * and status.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfse.Enums;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Retorno.Emissao
{
    public class Rps
    {
        /// <summary>
        /// Nullable, so it stays null when the response omits numeroNota or sends null.
        /// </summary>
        [JsonProperty("numeroNota")]
        public long? NumeroNFSe { get; set; }
        [JsonProperty("protocolo")]
        public string Protocolo { get; set; }
        [JsonProperty("numeroRps")]
        public string NumeroRps { get; set; }
        [JsonProperty("numeroLote")]
        public string NumeroLote { get; set; }
        [JsonProperty("codigoVerificador")]
        public string CodigoVerificador { get; set; }
        [JsonProperty("linkNfse")]
        public string LinkNfse { get; set; }
        [JsonProperty("cancelado")]
        public bool Cancelado { get; set; }
        /// <summary>
        /// Newtonsoft reads byte arrays from base64 strings, so these fields hold the decoded XML
        /// bytes, not text.
        /// </summary>
        [JsonProperty("xmlRequisicao")]
        public byte[] XmlRequisicao { get; set; }
        [JsonProperty("xmlResposta")]
        public byte[] XmlResposta { get; set; }
        /// <summary>
        /// Newtonsoft accepts either the enum's integer value or its name here.
        /// </summary>
        [JsonProperty("status")]
        public StatusNfseApi StatusNfse { get; set; }
    }
}
