using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
    /// <summary>
    /// The file bytes and senha go in multipart form fields, not in the JSON body.
    /// </summary>
    public class CadastroCertificadoDTo
    {
        [JsonProperty("arquivo")]
        public byte[] arquivo { get; set; }
        public string senha { get; set; }
        public string email { get; set; }
    }
}
