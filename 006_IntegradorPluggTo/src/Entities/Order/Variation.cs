/*
 * Json.NET model for a variation of an order item, holding ids, name, SKU, EAN, photo URL and an
 * attribute list.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace IntegradorPluggTo.Entities.Order
{
    public sealed class Variation
    {
        /// <summary>
        /// Typed as object, so each attribute keeps whatever untyped form Json.NET produces for it.
        /// </summary>
        [JsonProperty("attributes")]
        public List<object> Attributes { get; set; }

        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("name")]
        public string Name { get; set; }

        [JsonProperty("external")]
        public string External { get; set; }

        [JsonProperty("sku")]
        public string Sku { get; set; }

        [JsonProperty("ean")]
        public string Ean { get; set; }

        [JsonProperty("photo_url")]
        public string PhotoUrl { get; set; }
    }
}
