using Newtonsoft.Json;

namespace IntegradorPluggTo.Entities.Order
{
    /// <summary>
    /// One hub order; its id is the paging cursor and the key of every order update.
    /// </summary>
    public sealed class Order
    {
        [JsonProperty("id")]
        public string Id { get; set; }
    }
}
