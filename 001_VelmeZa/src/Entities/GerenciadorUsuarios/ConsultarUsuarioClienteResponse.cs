/*
 * Maps the client-user query answer: a success flag, messages, and a list of users with id, name,
 * e-mail and CPF, all kept as strings.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace VelmeZa.Entities.GerenciadorUsuarios
{
    public class ConsultarUsuarioClienteResponse
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagem { get; set; }

        /// <summary>
        /// Null, not empty, when the JSON has no "dados" key.
        /// </summary>
        [JsonProperty("dados")]
        public List<DadosUsuarioCliente> Dados { get; set; }
    }

    public sealed class DadosUsuarioCliente
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }

        /// <summary>
        /// CPF is held as a string, so any formatting in the JSON is kept.
        /// </summary>
        [JsonProperty("cpf")]
        public string Cpf { get; set; }
    }
}
