/*
 * Maps a JSON record stating whether a user is released for a client, with the time of its last
 * change.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteLiberacao
    {
        [JsonProperty("cliente_id")]
        public long CodigoCliente { get; set; }

        [JsonProperty("usuario_id")]
        public int CodigoUsuario { get; set; }

        [JsonProperty("liberado")]
        public bool Liberado { get; set; }

        [JsonProperty("ultima_alteracao")]
        public DateTime UltimaAlteracao { get; set; }
    }
}
