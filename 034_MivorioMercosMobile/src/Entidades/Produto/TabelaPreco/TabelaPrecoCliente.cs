/*
 * Lists the price tables released to one client. A JSON null client id is skipped on read, leaving
 * 0.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Produto.TabelaPreco
{
    public class TabelaPrecoCliente
    {
        [JsonProperty("cliente_id", NullValueHandling = NullValueHandling.Ignore)]
        public long ClienteId { get; set; }

        [JsonProperty("tabelas_liberadas")]
        public List<long> TabelasLiberadas { get; set; }
    }
}
