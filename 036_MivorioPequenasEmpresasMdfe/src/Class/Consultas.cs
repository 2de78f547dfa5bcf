// Layout classes of the MDF-e 3.00 queries: status of the service (consStatServMDFe) and situation of
// one MDF-e by its key (consSitMDFe), with their answers.
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.Class
{
    /// <summary>
    /// XmlRoot gives the root element name, so serializing TConsStatServ writes consStatServMDFe in
    /// the MDF-e namespace; XmlSerializer writes child elements in property order, so the
    /// properties must stay in schema order.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consStatServMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsStatServ
    {
        public TAmb tpAmb { get; set; }
        public string xServ { get; set; }

        /// <summary>
        /// versao is written as an attribute of the root, not as a child element.
        /// </summary>
        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsStatServMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsStatServ
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        /// <summary>
        /// cUF is an enum, so an answer whose code has no member in TCodUfIBGE makes
        /// deserialization fail instead of giving a string.
        /// </summary>
        public TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// The receipt time stays a string; no date parsing happens here.
        /// </summary>
        public string dhRecbto { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consSitMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsSitMDFe
    {
        public TAmb tpAmb { get; set; }
        public string xServ { get; set; }
        /// <summary>
        /// The access key is written as given; nothing here checks its length or digits.
        /// </summary>
        public string chMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsSitMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsSitMDFe
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// Left null when the answer carries no protMDFe.
        /// </summary>
        public TRetConsSitMDFeProtMDFe protMDFe { get; set; }

        /// <summary>
        /// XmlElement on an array maps each repeated procEventoMDFe directly under the root, with
        /// no wrapping element.
        /// </summary>
        [XmlElement("procEventoMDFe")]
        public TRetConsSitMDFeProcEventoMDFe[] procEventoMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>Protocolo de autorização: Any é o infProt (tpAmb, verAplic, chMDFe, dhRecbto, nProt, ...).</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TRetConsSitMDFeProtMDFe
    {
        /// <summary>
        /// The protocol content is kept as raw XML, so callers read the infProt fields through the
        /// DOM.
        /// </summary>
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>Evento registrado para o MDF-e: Any é o evento com o seu retorno.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TRetConsSitMDFeProcEventoMDFe
    {
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }
}
