using Newtonsoft.Json;

namespace Mivorio.Empresarial.Servico.DocumentosEdoc
{
    /// <summary>The person an e-Doc document is shared with: the customer's e-mail address and name.</summary>
    public class UsuarioEdoc
    {
        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }
    }
}
