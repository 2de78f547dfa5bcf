// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.WsNotaThemaHomologacaoCancelamento
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NFSEcancelamento", Namespace = "http://tempuri.org/")]
    public partial class NFSEcancelamento : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
    }
}
