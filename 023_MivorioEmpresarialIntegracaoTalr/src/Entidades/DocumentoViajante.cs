/*
 * Describes a traveller's identity document sent as JSON; every field uses
 * DefaultValueHandling.Ignore, so zero codes and null strings are left out of the output.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class DocumentoViajante
    {
        /// <summary>
        /// A code of 0 is omitted entirely rather than sent as zero.
        /// </summary>
        [JsonProperty(PropertyName = "codigoTipo", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public int CodigoTipo;

        [JsonProperty(PropertyName = "codigoPaisOrigem", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public int CodigoPaisOrigem;

        /// <summary>
        /// Kept as a string, so the date is sent in whatever format the caller sets.
        /// </summary>
        [JsonProperty(PropertyName = "dataNascimento", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string DataNascimento;

        [JsonProperty(PropertyName = "nomeNoDocumento", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Nome;

        [JsonProperty(PropertyName = "numero", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Numero;
    }
}
