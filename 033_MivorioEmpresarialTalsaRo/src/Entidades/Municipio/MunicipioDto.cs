/*
 * JSON shape of a municipality record, read and written by Newtonsoft under camelCase names.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Municipio
{
    public class MunicipioDto
    {
        /// <summary>
        /// Id, CodigoIbge and EstadoId are non-nullable, so a missing value reads as 0.
        /// </summary>
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("codigoIbge")]
        public int CodigoIbge { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        [JsonProperty("estadoId")]
        public int EstadoId { get; set; }

        [JsonProperty("emLote")]
        public bool EmLote { get; set; }
    }
}
