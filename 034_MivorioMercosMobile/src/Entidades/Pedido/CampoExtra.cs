/*
 * Holds an order's extra field as read from or written to JSON, with a typed slot for each kind of
 * value next to a generic one.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class CampoExtra
    {
        [JsonProperty(PropertyName = "campo_extra_id")]
        public int Codigo { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string Nome { get; set; }

        [JsonProperty(PropertyName = "tipo")]
        public string Tipo { get; set; }

        /// <summary>
        /// This property is untyped, so Newtonsoft fills it with a primitive such as string, long
        /// or double, or with a JToken for objects and arrays. Readers must check the runtime type.
        /// </summary>
        [JsonProperty(PropertyName = "valor")]
        public object Valor { get; set; }

        [JsonProperty(PropertyName = "valor_texto")]
        public string ValorTexto { get; set; }

        [JsonProperty(PropertyName = "valor_decimal")]
        public decimal? ValorDecimal { get; set; }

        [JsonProperty(PropertyName = "valor_hora")]
        public string ValorHora { get; set; }

        [JsonProperty(PropertyName = "valor_data")]
        public DateTime? ValorData { get; set; }

        [JsonProperty(PropertyName = "valor_lista")]
        public List<object> ValorLista { get; set; }
    }
}
