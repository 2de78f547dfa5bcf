/*
 * Maps a carrier record to and from JSON, including its list of phones.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteTransportador
    {
        /// <summary>
        /// Codigo 0 is omitted on output, so a record without an id carries no id key.
        /// </summary>
        [JsonProperty("id", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public int Codigo { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("cidade")]
        public string Cidade { get; set; }

        [JsonProperty("estado")]
        public string Estado { get; set; }

        /// <summary>
        /// Null notes and a null phone list are omitted; an empty list is still written as [].
        /// </summary>
        [JsonProperty("informacoes_adicionais", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string InformacoesAdicionais { get; set; }

        [JsonProperty("telefones", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Telefone> Telefones { get; set; }

        /// <summary>
        /// Written even when false, unlike the ignored-default fields above.
        /// </summary>
        [JsonProperty("excluido")]
        public bool Excluido { get; set; }

        [JsonProperty("ultima_alteracao")]
        public DateTime UltimaAlteracao { get; set; }
    }
}
