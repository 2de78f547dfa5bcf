// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.NfseImperatriz_RecepcaoNfse
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "RecepcaoNFSeService", Namespace = "http://tempuri.org/")]
    public partial class RecepcaoNFSeService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>O endereço do serviço de recepção, no servidor e na forma do cancelamento (NfseImperatriz.Cancelar).</summary>
        public RecepcaoNFSeService()
        {
            Url = "http://stm.imperatriz.d2ti.com.br/wsnfselote/RecepcaoNFSePort?wsdl";
        }

        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/executar", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string executar(string p0, string p1)
        {
            var results = Invoke("executar", new object[] { p0, p1 });
            return (string)results[0];
        }
    }
}
