/*
 * Holds the error and error_description fields of a rejected token response; GetTokenInvalido
 * reports the description.
 */
using RestSharp.Deserializers;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Softplan.Resources.Class
{
    public class InvalidToken
    {
        [DeserializeAs(Name = "error")]
        public string Error { get; set; }
        [DeserializeAs(Name = "error_description")]
        public string ErrorDescription { get; set; }
    }
}
