/*
 * Maps a deduction's integer type and its description to the JSON keys "tipo" and "descricao"
 * through Newtonsoft.Json attributes.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class DeducaoDTo
    {
        /// <summary>
        /// Tipo
        /// </summary>
        [JsonProperty(propertyName: "tipo")]
        public int Tipo { get; set; }

        /// <summary>
        /// Descriçaõ
        /// </summary>
        [JsonProperty(propertyName: "descricao")]
        public string Descricao { get; set; }
    }
}
