// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimHomologacao
{
    /// <summary>O cliente das consultas, na forma do de geração (WsProninHomologacao.basic_INFSEGeracao), no mesmo endereço.</summary>
    [System.Web.Services.WebServiceBinding(Name = "BasicHttpBinding_INFSEConsultas", Namespace = "http://tempuri.org/")]
    public partial class BasicHttpBinding_INFSEConsultas : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        public BasicHttpBinding_INFSEConsultas()
        {
            Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_WsProninHomologacao_NFSEServices;
        }

        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/INFSEConsultas/ConsultarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElement(IsNullable = true)]
        public string ConsultarLoteRps([System.Xml.Serialization.XmlElement(IsNullable = true)] string xmlEnvio) => (string)Invoke("ConsultarLoteRps", new object[] { xmlEnvio })[0];
    }
    public partial class BasicHttpBinding_INFSEGeracao : WsProninHomologacao.basic_INFSEGeracao
    {
    }
}
