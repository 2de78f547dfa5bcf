/*
 * JSON model of a salesperson record with id, contact data, a deleted flag and a last-change
 * timestamp.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Vendedor
{
    public class BuscaVendedor
    {
        [JsonProperty(PropertyName = "id")]
        public int Id { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string Nome { get; set; }

        [JsonProperty(PropertyName = "email")]
        public string Email { get; set; }

        [JsonProperty(PropertyName = "telefone")]
        public string Telefone { get; set; }

        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }

        [JsonProperty(PropertyName = "ultima_alteracao")]
        public DateTime DataUltimaAlteracao { get; set; }

        /// <summary>
        /// Left out of JSON in both directions, so it only carries a value that the code sets
        /// locally.
        /// </summary>
        [JsonIgnore]
        public string UsuarioSistema { get; set; }
    }
}
