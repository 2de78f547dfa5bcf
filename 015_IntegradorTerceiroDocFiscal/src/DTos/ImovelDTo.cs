/*
 * A property tied to the operation, identified by InscricaoFiscal and CodigoCIB, with its address
 * nested as an EnderecoImovelDTo.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class ImovelDTo
    {
        [JsonProperty("inscricaoFiscal")]
        public string InscricaoFiscal { get; set; }

        [JsonProperty("codigoCIB")]
        public string CodigoCIB { get; set; }


        [JsonProperty("endereco")]
        public EnderecoImovelDTo Endereco { get; set; }
    }
}
