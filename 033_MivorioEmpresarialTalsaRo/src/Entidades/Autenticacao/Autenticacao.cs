/*
 * Holds login material for an external service: Autenticacao carries three credential strings
 * fixed at construction, and the internal DadosToken receives an access token and its expiry date
 * from a JSON response.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Autenticacao
{
    internal class DadosToken
    {
        [JsonProperty("acessToken")]
        public string AcessToken { get; set; }

        [JsonProperty("expiresIn")]
        public DateTime ExpiresIn { get; set; }
    }

    public class Autenticacao
    {
        [JsonProperty("inscricaoFederal")]
        public string InscricaoFederal { get; }

        [JsonProperty("chaveSecreta")]
        public string ChaveSecreta { get; }

        [JsonProperty("chaveConsumidor")]
        public string ChaveConsumidor { get; }

        /// <summary>
        /// Stores each argument as given, with no null or empty check; because the properties are
        /// get-only, Json.NET fills them through these parameters, matched by name to the JSON
        /// keys.
        /// </summary>
        public Autenticacao(string inscricaoFederal, string chaveSecreta, string chaveConsumidor)
        {
            InscricaoFederal = inscricaoFederal;
            ChaveSecreta = chaveSecreta;
            ChaveConsumidor = chaveConsumidor;
        }

    }
}
