/*
 * Maps the folder-query answer into a list of folders, each with its module, active flag and
 * subfolders. Each subfolder has an id and name, plus three boolean flags named after a competence
 * date, a due date and a value.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace VelmeZa.Entities.Edoc
{
    public class ConsultarPastasResponse
    {
        [JsonProperty("mensagens")]
        public string Mensagem { get; set; }

        [JsonProperty("dados")]
        public List<Dados> Dados { get; set; }

        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }
    }

    public class Dados
    {
        [JsonProperty("ativo")]
        public bool Ativo { get; set; }

        [JsonProperty("modulo")]
        public string Modulo { get; set; }

        [JsonProperty("pasta")]
        public string PastaNome { get; set; }

        /// <summary>
        /// Null when the JSON lacks "subpastas", not an empty list.
        /// </summary>
        [JsonProperty("subpastas")]
        public List<Subpasta> Subpastas { get; set; }
    }

    public class Subpasta
    {
        [JsonProperty("ativo")]
        public bool Ativo { get; set; }

        /// <summary>
        /// Typed bool, so this field, like DataVencimento and Valor, holds a true/false flag rather
        /// than a date or amount.
        /// </summary>
        [JsonProperty("dataCompetencia")]
        public bool DataCompetencia { get; set; }

        [JsonProperty("dataVencimento")]
        public bool DataVencimento { get; set; }

        /// <summary>
        /// Numeric subfolder id, kept as an int rather than a string.
        /// </summary>
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("subpasta")]
        public string SubpastaNome { get; set; }

        [JsonProperty("valor")]
        public bool Valor { get; set; }
    }
}
