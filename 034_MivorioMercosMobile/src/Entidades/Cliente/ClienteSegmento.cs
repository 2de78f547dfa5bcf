/*
 * Maps a client segment record with its name, deletion flag and last change time.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteSegmento
    {
        /// <summary>
        /// Codigo 0 is left out when serialized, while the other fields are always written.
        /// </summary>
        [JsonProperty("id", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public int Codigo { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("ultima_alteracao")]
        public DateTime UltimaAlteracao { get; set; }

        [JsonProperty("excluido")]
        public bool Excluido { get; set; }
    }
}
