// Client of the SEFAZ MDF-e 3.00 web service MDFeRecepcaoEvento (recepção de eventos), SOAP 1.2, with only the operation the
// code calls. One class for production (MDFeRecepcaoEventoPro) and one for homologation (MDFeRecepcaoEventoHom); the address of
// each comes from its setting.
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoEventoPro
{
    /// <summary>
    /// Event client. Pro and Hom differ only in the setting that supplies Url, so edits to one have
    /// to be copied to the other.
    /// </summary>
    [WebServiceBinding(Name = "MDFeRecepcaoEventoSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
    [DesignerCategory("code")]
    public class MDFeRecepcaoEvento : SoapHttpClientProtocol
    {
        public MDFeRecepcaoEvento()
        {
            // SOAP 1.2 has to be chosen explicitly, because the base class defaults to SOAP 1.1.
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Copied into Url once. Later changes to the setting do not affect an existing
            // instance, but Url itself can be reassigned.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoPro_MDFeRecepcaoEvento;
        }

        /// <summary>
        /// Filled in by the caller before mdfeRecepcaoEvento is called. The header attribute below
        /// names this property as a string, and its InOut direction replaces the value with the
        /// response header.
        /// </summary>
        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        /// <summary>
        /// The action string and the element namespaces must match the service's WSDL. With Bare
        /// style, mdfeDadosMsg becomes the body element directly.
        /// </summary>
        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento/mdfeRecepcaoEvento", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeRecepcaoEventoResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
        public XmlNode mdfeRecepcaoEvento([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")] XmlNode mdfeDadosMsg)
        {
            // The first element of Invoke's result is the operation's return value, here the
            // mdfeRecepcaoEventoResult node.
            return (XmlNode)this.Invoke("mdfeRecepcaoEvento", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        /// <summary>
        /// Both header values are strings sent exactly as assigned.
        /// </summary>
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoEventoHom
{
    /// <summary>
    /// Homologation copy of the event client; only the URL setting differs.
    /// </summary>
    [WebServiceBinding(Name = "MDFeRecepcaoEventoSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
    [DesignerCategory("code")]
    public class MDFeRecepcaoEvento : SoapHttpClientProtocol
    {
        public MDFeRecepcaoEvento()
        {
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Reads the homologation event address, so the choice of environment follows from
            // which namespace's class is instantiated.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoHom_MDFeRecepcaoEvento;
        }

        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento/mdfeRecepcaoEvento", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeRecepcaoEventoResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
        public XmlNode mdfeRecepcaoEvento([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")] XmlNode mdfeDadosMsg)
        {
            return (XmlNode)this.Invoke("mdfeRecepcaoEvento", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoEvento", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}
