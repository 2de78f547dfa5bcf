using Newtonsoft.Json;
using System.Collections.Generic;

namespace IntegradorPluggTo.Entities.Order
{
    /// <summary>
    /// One page of orders: Showing is the count in this page, Total the count of all orders.
    /// </summary>
    public sealed class Pagination
    {
        [JsonProperty("total")]
        public int Total { get; set; }

        [JsonProperty("showing")]
        public int Showing { get; set; }

        [JsonProperty("result")]
        public List<Result> Result { get; set; }
    }
}
