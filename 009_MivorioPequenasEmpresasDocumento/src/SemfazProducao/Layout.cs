// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.SemfazProducao
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url (o de produção, salvo o que SoapPortoVelhoWebService dá).</summary>
    [System.Web.Services.WebServiceBinding(Name = "NfseWSService", Namespace = "http://tempuri.org/")]
    public partial class NfseWSService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        public NfseWSService()
        {
            Url = "http://www.semfazonline.com/nfse/NfseWSService?wsdl";
        }

        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/RecepcionarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string RecepcionarLoteRps(string nfseCabecMsg, string nfseDadosMsg) => (string)Invoke("RecepcionarLoteRps", new object[] { nfseCabecMsg, nfseDadosMsg })[0];

        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ConsultarLoteRps(string nfseCabecMsg, string nfseDadosMsg) => (string)Invoke("ConsultarLoteRps", new object[] { nfseCabecMsg, nfseDadosMsg })[0];

        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CancelarNfse(string nfseCabecMsg, string nfseDadosMsg) => (string)Invoke("CancelarNfse", new object[] { nfseCabecMsg, nfseDadosMsg })[0];
    }
}
