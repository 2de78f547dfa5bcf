/*
 * Construction site data attached to Nfse.Obra. Every JSON key is identical to its property name,
 * including the spelling of IncricaoImobiliariaFiscal. Numero is a string here, unlike the int in
 * EnderecoNfse.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class ObraNfse
    {
        [JsonProperty("IncricaoImobiliariaFiscal")]
        public string IncricaoImobiliariaFiscal { get; set; }
        [JsonProperty("CodigoART")]
        public string CodigoART { get; set; }
        [JsonProperty("CodigoObra")]
        public int CodigoObra { get; set; }
        [JsonProperty("DescricaoObra")]
        public string DescricaoObra { get; set; }
        [JsonProperty("Logradouro")]
        public string Logradouro { get; set; }
        [JsonProperty("Numero")]
        public string Numero { get; set; }
        [JsonProperty("Complemento")]
        public string Complemento { get; set; }
        [JsonProperty("Bairro")]
        public string Bairro { get; set; }
        [JsonProperty("CEP")]
        public string CEP { get; set; }
    }
}
