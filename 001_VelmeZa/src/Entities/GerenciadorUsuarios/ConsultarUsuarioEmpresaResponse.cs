/*
 * Maps the company-user query answer: a success flag, messages, and users carrying id, name,
 * e-mail, CPF and the companies they are linked to, each company given by numeric id and federal
 * registration.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace VelmeZa.Entities.GerenciadorUsuarios
{
    public class ConsultarUsuarioEmpresaResponse
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagem { get; set; }

        [JsonProperty("dados")]
        public List<Dados> Dados { get; set; }

    }

    public sealed class Dados
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("cpf")]
        public string Cpf { get; set; }

        /// <summary>
        /// One user can list several companies; a missing "empresas" leaves this null.
        /// </summary>
        [JsonProperty("empresas")]
        public List<Empresa> Empresas { get; set; }
    }

    public class Empresa
    {
        [JsonProperty("idEmpresa")]
        public int IdEmpresa { get; set; }

        /// <summary>
        /// Kept as a string, so leading zeros and punctuation survive.
        /// </summary>
        [JsonProperty("inscricaoFederal")]
        public string InscricaoFederal { get; set; }
    }
}
