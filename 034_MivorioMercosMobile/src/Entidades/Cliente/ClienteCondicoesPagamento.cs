/*
 * Links a client id to the ids of the payment conditions released for that client.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteCondicoesPagamento
    {
        [JsonProperty("cliente_id")]
        public long CodigoCliente { get; set; }

        /// <summary>
        /// A null list is left out of the JSON; an empty list is still written as [].
        /// </summary>
        [JsonProperty("condicoes_pagamento_liberadas", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public IEnumerable<int> CondicoesPagamentoLiberadas { get; set; }
    }
}
