using Newtonsoft.Json;

namespace IntegradorPluggTo.Entities.Product
{
    /// <summary>
    /// Answer of a product write; the product is kept as the hub sends it.
    /// </summary>
    public sealed class ProductResponse
    {
        [JsonProperty("Product")]
        public object Product { get; set; }
    }
}
