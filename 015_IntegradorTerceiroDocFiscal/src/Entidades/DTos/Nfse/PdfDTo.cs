/*
 * Holds the file name of a PDF under the "filename" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class PdfDTo
    {
        [JsonProperty("filename")]
        public string Filename { get; set; }
       
    }
}
