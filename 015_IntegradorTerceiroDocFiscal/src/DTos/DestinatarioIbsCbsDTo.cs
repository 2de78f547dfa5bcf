/*
 * Describes the recipient of an IBS/CBS document as JSON. Identity, name, address, phone and
 * e-mail each drop out of the output when null, while the recipient indicator is always written.
 */
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class DestinatarioIbsCbsDTo
    {
        [JsonProperty("cpfCnpj", NullValueHandling = NullValueHandling.Ignore)]
        public string CpfCnpj { get; set; }

        [JsonProperty("codigoEstrangeiro", NullValueHandling = NullValueHandling.Ignore)]
        public string CodigoEstrangeiro { get; set; }

        /// <summary>
        /// This property is nullable so it can be left out entirely. A set value is written through
        /// the serializer's enum handling, which by default gives its number (Dispensado gives 1).
        /// </summary>
        [JsonProperty("naoNif", NullValueHandling = NullValueHandling.Ignore)]
        public MotivoNaoNifEnum? NaoNif { get; set; }

        [JsonProperty("razaoSocial", NullValueHandling = NullValueHandling.Ignore)]
        public string RazaoSocial { get; set; }

        [JsonProperty("endereco", NullValueHandling = NullValueHandling.Ignore)]
        public EnderecoIbsCbsDTo Endereco { get; set; }

        [JsonProperty("telefone", NullValueHandling = NullValueHandling.Ignore)]
        public TelefoneDTo Telefone { get; set; }

        [JsonProperty("email", NullValueHandling = NullValueHandling.Ignore)]
        public string Email { get; set; }

        /// <summary>
        /// This is a non-nullable value with no Ignore, so every instance writes the key indicador.
        /// A new object sends ProprioAdquirente (0) unless it is changed to Outro (1).
        /// </summary>
        [JsonProperty("indicador")]
        public IndicadorDestinatarioEnum IndicadorDestinatario { get; set; } = IndicadorDestinatarioEnum.ProprioAdquirente;
    }
}
