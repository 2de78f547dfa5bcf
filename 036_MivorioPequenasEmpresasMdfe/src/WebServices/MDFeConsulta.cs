// Client of the SEFAZ MDF-e 3.00 web service MDFeConsulta (consulta da situação do MDF-e), SOAP 1.2, with only the operation the
// code calls. One class for production (MDFeConsultaPro) and one for homologation (MDFeConsultaHom); the address of
// each comes from its setting.
using System.ComponentModel;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeConsultaPro
{
    /// <summary>
    /// Pro and Hom copies are identical except for the setting read in the constructor, so any
    /// change to one has to be repeated in the other.
    /// </summary>
    [WebServiceBinding(Name = "MDFeConsultaSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
    [DesignerCategory("code")]
    public class MDFeConsulta : SoapHttpClientProtocol
    {
        public MDFeConsulta()
        {
            // Set before any call: the base class otherwise uses SOAP 1.1, which has a different
            // envelope.
            this.SoapVersion = SoapProtocolVersion.Soap12;
            // Read once, at construction. A caller can still reassign Url afterwards.
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaPro_MDFeConsulta;
        }

        /// <summary>
        /// Set this before calling. The SoapHeader attribute below refers to this property by its
        /// name as a string, so renaming it breaks the header. With InOut, the header from the
        /// response replaces this value after the call.
        /// </summary>
        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        /// <summary>
        /// Bare style sends mdfeDadosMsg itself as the body element, with no wrapper named after
        /// the operation. The mdfeConsultaMDFResult element comes back as an XmlNode for the caller
        /// to deserialize.
        /// </summary>
        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta/mdfeConsultaMDF", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeConsultaMDFResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
        public XmlNode mdfeConsultaMDF([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")] XmlNode mdfeDadosMsg)
        {
            // Invoke returns the return value first, followed by any out parameters; there are
            // none here, so index 0 is the result.
            return (XmlNode)this.Invoke("mdfeConsultaMDF", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        /// <summary>
        /// Each service namespace declares its own mdfeCabecMsg, so a header object built for one
        /// client cannot be assigned to a client of another namespace.
        /// </summary>
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}

namespace Mivorio.PequenasEmpresas.Mdfe.MDFeConsultaHom
{
    /// <summary>
    /// Homologation copy of the consultation client; it differs only in the setting that supplies
    /// Url.
    /// </summary>
    [WebServiceBinding(Name = "MDFeConsultaSoap12", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
    [DesignerCategory("code")]
    public class MDFeConsulta : SoapHttpClientProtocol
    {
        public MDFeConsulta()
        {
            this.SoapVersion = SoapProtocolVersion.Soap12;
            this.Url = Properties.Settings.Default.Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaHom_MDFeConsulta;
        }

        public mdfeCabecMsg mdfeCabecMsgValue { get; set; }

        [SoapHeader("mdfeCabecMsgValue", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethod("http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta/mdfeConsultaMDF", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("mdfeConsultaMDFResult", Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
        public XmlNode mdfeConsultaMDF([XmlElement(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")] XmlNode mdfeDadosMsg)
        {
            return (XmlNode)this.Invoke("mdfeConsultaMDF", new object[] { mdfeDadosMsg })[0];
        }
    }

    /// <summary>Cabeçalho das mensagens: UF de quem envia e versão dos dados.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe/wsdl/MDFeConsulta", IsNullable = false)]
    public class mdfeCabecMsg : SoapHeader
    {
        public string cUF { get; set; }
        public string versaoDados { get; set; }
    }
}
