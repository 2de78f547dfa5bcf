// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "INFSeservice", Namespace = "http://tempuri.org/")]
    public partial class INFSeservice : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>
        /// Literal use with Wrapped style makes the proxy wrap p0 in a GerarNfse element of the
        /// tempuri namespace and send it with this SOAPAction. The reply is read into
        /// GerarNfseResposta from the NfseSinSoft namespace, not into a type of this namespace.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GerarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.GerarNfseResposta GerarNfse(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Sinsoft.GerarNfseEnvio p0)
        {
            // Invoke posts the request to the address in Url and returns the decoded reply parts.
            // A SOAP fault or a transport failure comes out of this call as an exception, not as a
            // return value.
            var results = Invoke("GerarNfse", new object[] { p0 });
            // The wrapped reply has a single part, so results[0] is the whole response object.
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.GerarNfseResposta)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarNfsePorRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.ConsultarNfseRpsResposta ConsultarNfsePorRps(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Sinsoft.ConsultarNfseRpsEnvio p0)
        {
            // The string handed to Invoke must equal this method's name, because the proxy finds
            // the method's SOAP metadata by it; here that name is ConsultarNfsePorRps.
            var results = Invoke("ConsultarNfsePorRps", new object[] { p0 });
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.ConsultarNfseRpsResposta)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.CancelarNfseResposta CancelarNfse(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Sinsoft.CancelarNfseEnvio p0)
        {
            // Same pattern as GerarNfse: one request object goes in and one typed reply comes out.
            var results = Invoke("CancelarNfse", new object[] { p0 });
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.CancelarNfseResposta)results[0];
        }
    }
    public partial class Output
    {
        /// <summary>
        /// outputXML carries XML as a plain string rather than as a typed object.
        /// </summary>
        public string outputXML { get; set; }
    }
}
