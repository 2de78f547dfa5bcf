// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.WsNotaThemaHomologacaoConsulta
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NFSEconsulta", Namespace = "http://tempuri.org/")]
    public partial class NFSEconsulta : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
    }
}
