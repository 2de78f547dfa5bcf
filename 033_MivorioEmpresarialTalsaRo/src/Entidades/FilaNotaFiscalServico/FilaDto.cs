/*
 * Wraps a queued NFS-e request: the certificate holder's federal registration, an identifier, the
 * system and service enums, a version number and the list of NotaFiscalServicoDto payloads to
 * process.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.TalsaRo.Api.Enums;
using Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    public class FilaDto
    {
        [JsonProperty("InscricaoFederalCertificado")]
        public string InscricaoFederalCertificado { get; set; }

        [JsonProperty("MivorioId")]
        public string MivorioId { get; set; }

        [JsonProperty("Sistema")]
        public SistemaEnum Sistema { get; set; }

        [JsonProperty("Servico")]
        public ServicoEnum Servico { get; set; }

        /// <summary>
        /// A decimal, so it round-trips as a JSON number rather than a string.
        /// </summary>
        [JsonProperty("VersaoId")]
        public decimal VersaoId { get; set; }

        [JsonProperty("Nfse")]
        public List<NotaFiscalServicoDto> Nfse { get; set; }
    }
}
