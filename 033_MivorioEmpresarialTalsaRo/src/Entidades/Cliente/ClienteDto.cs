/*
 * Carries a client record over JSON: a name, a federal registration, a key pair, two enable flags
 * and a numeric id. The two-argument constructor serves code, and the parameterless one lets
 * Json.NET create an instance.
 */
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Cliente
{
    public class ClienteDto
    {
        [JsonProperty("inscricaoFederal")]
        public string InscricaoFederal { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("chaveSecreta")]
        public string ChaveSecreta { get; set; }

        [JsonProperty("chaveConsumidor")]
        public string ChaveConsumidor { get; set; }

        /// <summary>
        /// When their keys are absent from the JSON, Ativo, HabilitadoNFSe and Id keep the defaults
        /// false, false and 0.
        /// </summary>
        [JsonProperty("ativo")]
        public bool Ativo { get; set; }

        [JsonProperty("habilitadoNFSe")]
        public bool HabilitadoNFSe { get; set; }

        [JsonProperty("id")]
        public int Id { get; set; }

        public ClienteDto(string nome, string inscricaoFederal)
        {
            Nome = nome;
            InscricaoFederal = inscricaoFederal;
        }
        public ClienteDto()
        {

        }
    }
}
