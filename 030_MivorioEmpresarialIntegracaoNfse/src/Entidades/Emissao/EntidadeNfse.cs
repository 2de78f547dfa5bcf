/*
 * Party data used as Prestador in ConsultarRps and as Tomador and IntermediarioServico in Nfse.
 * Address and contact are nested objects, and CodigoEntidade is excluded from the JSON.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class EntidadeNfse
    {
        [JsonIgnore]
        public int CodigoEntidade { get; set; }
        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }
        /// <summary>
        /// This property has no attribute, so it is serialized under the key "Fantasia".
        /// </summary>
        public string Fantasia { get; set; }
        [JsonProperty("cpfcnpj")]
        public string Cpfcnpj { get; set; }
        /// <summary>
        /// Written under the short key "im", not under the property name.
        /// </summary>
        [JsonProperty("im")]
        public string InscricaoMunicipal { get; set; }
        [JsonProperty("codigoMunicipio")]
        public int CodigoMunicipio { get; set; }
        [JsonProperty("CodigoCnae")]
        public string CodigoCnae { get; set; }
        [JsonProperty("endereco")]
        public EnderecoNfse Endereco { get; set; }
        [JsonProperty("contato")]
        public ContatoNfse Contato { get; set; }
        [JsonProperty("inscricaoMobiliaria")]
        public long InscricaoMobiliaria { get; set; }
        [JsonProperty("RetemIss")]
        public  long RetemIss { get; set; }
        /// <summary>
        /// Nullable, so an unset value is written as JSON null under default settings instead of
        /// false.
        /// </summary>
        [JsonProperty("GerarGrupoDestinatario")]
        public bool? GerarGrupoDestinatario { get; set; } 
        [JsonProperty("ConsumidorFinal")]
        public bool ConsumidorFinal { get; set; } 
    }
}
