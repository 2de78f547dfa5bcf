// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Isse
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NfseServicesService", Namespace = "http://tempuri.org/")]
    public partial class NfseServicesService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>
        /// Each method sends p0 as its single string argument in a wrapped, literal document call.
        /// Invoke finds this attribute by the method name it receives, so that string must stay
        /// equal to the C# method name.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CancelarNfse(string p0)
        {
            var results = Invoke("CancelarNfse", new object[] { p0 });
            // results[0] is the operation's return value; no out parameters follow it, since the
            // method declares none.
            return (string)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ConsultarLoteRps(string p0)
        {
            // As with CancelarNfse, the request text goes out unchanged and the reply comes back
            // as raw text, not parsed here.
            var results = Invoke("ConsultarLoteRps", new object[] { p0 });
            return (string)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/EnviarLoteRpsSincrono", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string EnviarLoteRpsSincrono(string p0)
        {
            // The name passed to Invoke must match this method's name for the attribute lookup to
            // work; renaming one without the other breaks the call.
            var results = Invoke("EnviarLoteRpsSincrono", new object[] { p0 });
            return (string)results[0];
        }
    }
}
