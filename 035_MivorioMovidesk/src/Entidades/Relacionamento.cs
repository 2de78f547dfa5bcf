/*
 * Links a person to another record by id; HaveContratoSLA maps to
 * forceChildrenToHaveSomeAgreement.
 */
using Newtonsoft.Json;

namespace Mivorio.Movidesk.Entidades
{
    public class Relacionamento
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("forceChildrenToHaveSomeAgreement")]
        public bool HaveContratoSLA { get; set; }
    }
}
