/*
 * Certificate registration input; RestService sends its senha as a form field beside the uploaded
 * file.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
    public class CadastroCertificadoDTo
    {
        [JsonProperty("arquivo")]
        public byte[] arquivo { get; set; }

        public string senha { get; set; }

        public string email { get; set; }
    }
}
