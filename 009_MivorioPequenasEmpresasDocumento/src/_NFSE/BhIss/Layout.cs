// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BhIss
{
    public enum ItemsChoiceType3
    {
        Protocolo,
    }
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NfseWSService", Namespace = "http://tempuri.org/")]
    public partial class NfseWSService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/RecepcionarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string RecepcionarLoteRps(string p0, string p1)
        {
            var results = Invoke("RecepcionarLoteRps", new object[] { p0, p1 });
            return (string)results[0];
        }
    }
    public partial class RetCancelamento
    {
    }
}
