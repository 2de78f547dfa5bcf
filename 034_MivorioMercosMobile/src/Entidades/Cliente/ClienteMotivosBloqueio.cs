/*
 * Maps a client block reason to and from JSON.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteMotivosBloqueio
    {
        /// <summary>
        /// Null values here are skipped, so a record with only Motivo set serializes to just the
        /// motivo key.
        /// </summary>
        [JsonProperty("id", NullValueHandling = NullValueHandling.Ignore)]
        public int? Id { get; set; }

        [JsonProperty("ultima_alteracao", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime? UltimaAlteracao { get; set; }

        [JsonProperty("motivo")]
        public string Motivo { get; set; }

        [JsonProperty("excluido", NullValueHandling = NullValueHandling.Ignore)]
        public bool? Excluido { get; set; }
    }
}
