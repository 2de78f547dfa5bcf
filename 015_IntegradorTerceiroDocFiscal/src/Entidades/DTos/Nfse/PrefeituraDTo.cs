/*
 * City hall settings for NFS-e, covering login, password, gross revenue, law and start date.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class PrefeituraDTo
    {
        [JsonProperty("login")]
        public string Login { get; set; }

        [JsonProperty("senha")]
        public string Senha { get; set; }

        /// <summary>
        /// ReceitaBruta is nullable, so an absent or null value stays null instead of becoming 0.
        /// </summary>
        [JsonProperty("receitaBruta")]
        public decimal? ReceitaBruta { get; set; }

        [JsonProperty("lei")]
        public string Lei { get; set; }

        [JsonProperty("dataInicio")]
        public string DataInicio { get; set; }
    }
}
