/*
 * Describes one NFS-e batch for a municipal service: an environment flag, batch and protocol
 * numbers, place codes, cancel and access keys, login data or a token, the Prestador and the list
 * of Nota entries. Each JsonProperty repeats the property name, so renaming a property in C# keeps
 * the wire key.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    public class NotaFiscalServicoDto
    {
        /// <summary>
        /// A bool, so a missing key leaves it false; the int CodigoIbgeCidade likewise falls back
        /// to 0.
        /// </summary>
        [JsonProperty("Homologacao")]
        public bool Homologacao { get; set; }

        [JsonProperty("NumeroLote")]
        public string NumeroLote { get; set; }

        [JsonProperty("Protocolo")]
        public string Protocolo { get; set; }

        [JsonProperty("CodigoPaisBacen")]
        public string CodigoPaisBacen { get; set; }

        [JsonProperty("CodigoIbgeCidade")]
        public int CodigoIbgeCidade { get; set; }

        [JsonProperty("CodigoCancelamento")]
        public string CodigoCancelamento { get; set; }

        [JsonProperty("ChaveDeAcesso")]
        public string ChaveDeAcesso { get; set; }
        [JsonProperty("Usuario")]
        public string Usuario { get; set; }

        [JsonProperty("Senha")]
        public string Senha { get; set; }

        [JsonProperty("Prestador")]
        public Prestador Prestador { get; set; }

        [JsonProperty("Notas")]
        public List<Nota> Notas { get; set; }

        [JsonProperty("Token")]
        public string Token { get; set; }
        [JsonProperty("CodigoVerificador")]
        public string CodigoVerificador { get; set; }
        [JsonProperty("EmissaoNfseId")]
        public string EmissaoNfseId { get; set; }
    }
}
