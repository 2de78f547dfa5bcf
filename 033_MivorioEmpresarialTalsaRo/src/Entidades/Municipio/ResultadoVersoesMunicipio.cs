/*
 * Id and description pair for a municipality version entry, mapped by Newtonsoft under camelCase
 * names.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Municipio
{
    public class ResultadoVersoesMunicipio
    {
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }
    }
}
