/*
 * Describes a contact person with optional role, e-mails and phones; every field uses
 * DefaultValueHandling.Ignore, so null values and null lists are left out of the JSON.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class Contato
    {
        [JsonProperty("nome", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Nome { get; set; }

        [JsonProperty("cargo", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Cargo { get; set; }

        [JsonProperty("emails", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Email> Emails { get; set; }

        [JsonProperty("telefones", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Telefone> Telefones { get; set; }
    }
}
