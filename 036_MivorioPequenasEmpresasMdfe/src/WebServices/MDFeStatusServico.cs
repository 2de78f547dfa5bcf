// Client of the SEFAZ MDF-e 3.00 web service MDFeStatusServico (status do serviço), SOAP 1.2, with only the operation the
// code calls. One class for production (MDFeStatusServicoPro) and one for homologation (MDFeStatusServicoHom); the address of
// each comes from its setting.
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeStatusServicoPro
{
    /// <summary>
    /// Binds this proxy to the SOAP 1.2 binding in the service's WSDL namespace. The class of the
    /// same name in the homologation namespace carries identical attributes, so the two proxies
    /// differ only in the settings key that supplies their address.
    /// </summary>
    [WebServiceBinding(Name = "MDFeStatusServicoSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
    [DesignerCategory("code")]
    public class MDFeStatusServico : SoapHttpClientProtocol
    {
        public MDFeStatusServico()
        {
            // Must match the Soap12 binding; left at its default, SoapHttpClientProtocol would
            // send a SOAP 1.1 envelope.
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Read once when the proxy is built, so a setting changed afterwards reaches only
            // proxies created later; the tests write these settings before building their client.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoPro_MDFeStatusServico;
        }

        /// <summary>
        /// Header sent with the call, so set it before calling mdfeStatusServicoMDF. Because the
        /// header is InOut, a header returned in the response is written back here.
        /// </summary>
        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        /// <summary>
        /// Literal and Bare: the XmlNode passed in goes out as the mdfeDadosMsg body element
        /// itself, with no wrapper named after the operation.
        /// </summary>
        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico/mdfeStatusServicoMDF", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeStatusServicoMDFResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
        public XmlNode mdfeStatusServicoMDF([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")] XmlNode mdfeDadosMsg)
        {
            // Invoke returns the response parts in order; element 0 is the
            // mdfeStatusServicoMDFResult node, handed back as an XmlNode.
            return (XmlNode)this.Invoke("mdfeStatusServicoMDF", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        /// <summary>
        /// Serialized as child elements of the header in the service namespace; the values are sent
        /// as given, with no check here.
        /// </summary>
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeStatusServicoHom
{
    [WebServiceBinding(Name = "MDFeStatusServicoSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
    [DesignerCategory("code")]
    public class MDFeStatusServico : SoapHttpClientProtocol
    {
        public MDFeStatusServico()
        {
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Same construction as the production proxy, with the address taken from the
            // homologation setting, which the tests point at a local server.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoHom_MDFeStatusServico;
        }

        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico/mdfeStatusServicoMDF", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeStatusServicoMDFResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
        public XmlNode mdfeStatusServicoMDF([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")] XmlNode mdfeDadosMsg)
        {
            return (XmlNode)this.Invoke("mdfeStatusServicoMDF", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeStatusServico", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}
