/*
 * A reference by key, where TipoChave says which kind of document Chave belongs to. An unset
 * instance holds 0, which matches no member.
 */
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class NacionalDTo
    {
        [JsonProperty("tipoChave")]
        public TipoChaveEnum TipoChave { get; set; }

        [JsonProperty("descricaoChave")]
        public string DescricaoChave { get; set; }

        [JsonProperty("chave")]
        public string Chave { get; set; }
    }
}
