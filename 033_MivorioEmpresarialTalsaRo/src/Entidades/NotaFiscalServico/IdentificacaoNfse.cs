/*
 * References an issued NFS-e by generating municipality, note number and verification code, all
 * kept as strings.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class IdentificacaoNfse
    {
        [JsonProperty("CodigoMunicipioGerador")]
        public string CodigoMunicipioGerador { get; set; }

        [JsonProperty("NumeroNfse")]
        public string NumeroNfse { get; set; }

        [JsonProperty("CodigoVerificacao")]
        public string CodigoVerificacao { get; set; }
    }
}
