using Newtonsoft.Json;

namespace IntegradorPluggTo.Entities.Order
{
    /// <summary>
    /// Wraps one order, as listed in a page and as returned by an order update.
    /// </summary>
    public sealed class Result
    {
        [JsonProperty("Order")]
        public Order Order { get; set; }
    }
}
