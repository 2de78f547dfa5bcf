/*
 * Carries the payment slip data nested in a processed sale, mapped from its JSON keys.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class Darf
    {
        [JsonProperty(PropertyName = "codigoReceita")] public int CodigoReceita;

        [JsonProperty(PropertyName = "dataVencimento")]
        public DateTime DataVencimento;

        [JsonProperty(PropertyName = "numero")]
        public string Numero;

        /// <summary>
        /// Newtonsoft.Json reads and writes a byte array as a base64 string.
        /// </summary>
        [JsonProperty(PropertyName = "pdf")] public byte[] PDF;

        [JsonProperty(PropertyName = "valor")] public decimal Valor;
    }
}
