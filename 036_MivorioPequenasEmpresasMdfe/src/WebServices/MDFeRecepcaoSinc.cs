// Client of the SEFAZ MDF-e 3.00 web service MDFeRecepcaoSinc (recepção síncrona do MDF-e (compactado em gzip e Base64)), SOAP 1.2, with only the operation the
// code calls. One class for production (MDFeRecepcaoPro) and one for homologation (MDFeRecepcaoHom); the address of
// each comes from its setting.
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoPro
{
    /// <summary>
    /// Unlike the consultation and event clients, this binding sends no mdfeCabecMsg header. The
    /// message carries everything in its single string parameter.
    /// </summary>
    [WebServiceBinding(Name = "MDFeRecepcaoSincSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")]
    [DesignerCategory("code")]
    public class MDFeRecepcaoSinc : SoapHttpClientProtocol
    {
        public MDFeRecepcaoSinc()
        {
            // SOAP 1.2 has to be selected explicitly, as in the other clients.
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Copied once from the production setting; assigning Url afterwards overrides it.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoPro_MDFeRecepcaoSinc;
        }

        /// <summary>
        /// Bare style makes mdfeDadosMsg the body element. Because the parameter is a string, it
        /// travels as that element's text content, not as child XML.
        /// </summary>
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc/mdfeRecepcao", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeRecepcaoResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")]
        public XmlNode mdfeRecepcao([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")] string mdfeDadosMsg)
        {
            // Index 0 of Invoke's result is the mdfeRecepcaoResult node. The caller parses it into
            // the response type.
            return (XmlNode)this.Invoke("mdfeRecepcao", new object[] { mdfeDadosMsg })[0];
        }
    }
}

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoHom
{
    /// <summary>
    /// Homologation copy of the synchronous reception client; only the URL setting differs.
    /// </summary>
    [WebServiceBinding(Name = "MDFeRecepcaoSincSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")]
    [DesignerCategory("code")]
    public class MDFeRecepcaoSinc : SoapHttpClientProtocol
    {
        public MDFeRecepcaoSinc()
        {
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Homologation address; the environment depends on which namespace's class is created.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoHom_MDFeRecepcaoSinc;
        }

        /// <summary>
        /// The same action, namespaces and string body as the production copy.
        /// </summary>
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc/mdfeRecepcao", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeRecepcaoResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")]
        public XmlNode mdfeRecepcao([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeRecepcaoSinc")] string mdfeDadosMsg)
        {
            return (XmlNode)this.Invoke("mdfeRecepcao", new object[] { mdfeDadosMsg })[0];
        }
    }
}
