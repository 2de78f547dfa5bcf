/*
 * Holds an OAuth 2.0 style error reply, with snake_case JSON names mapped by RestSharp attributes.
 */
using RestSharp.Deserializers;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Municipio.Florianopolis
{
    public class InvalidTokenDTo
    {
        [DeserializeAs(Name = "error")]
        public string Error { get; set; }

        [DeserializeAs(Name = "error_description")]
        public string ErrorDescription { get; set; }

    }
}
