// Layout classes of the MDF-e 3.00 events (eventoMDFe_v3.00.xsd and the detail schemas of
// cancelamento, encerramento and pagamento da operação) and of their answer (retEventoMDFe).
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.Class
{
    /// <summary>
    /// Serialized as eventoMDFe in the MDF-e namespace; infEvento comes before Signature because
    /// XmlSerializer follows property order.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("eventoMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TEvento
    {
        public TEventoInfEvento infEvento { get; set; }

        /// <summary>
        /// Signature is written in the XML-DSig namespace, not in the MDF-e one.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TEventoInfEvento
    {
        public TCOrgaoIBGE cOrgao { get; set; }
        public TAmb tpAmb { get; set; }

        /// <summary>CNPJ ou CPF do autor, conforme ItemElementName.</summary>
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }

        /// <summary>
        /// XmlIgnore keeps the selector itself out of the XML; before serializing it must name CNPJ
        /// or CPF for Item, and on reading it is set from the element found.
        /// </summary>
        [XmlIgnore]
        public ItemChoiceType6 ItemElementName { get; set; }

        public string chMDFe { get; set; }
        /// <summary>
        /// dhEvento, tpEvento and nSeqEvento are plain strings, so the caller supplies them already
        /// formatted.
        /// </summary>
        public string dhEvento { get; set; }
        public string tpEvento { get; set; }
        public string nSeqEvento { get; set; }
        public TEventoInfEventoDetEvento detEvento { get; set; }

        /// <summary>
        /// Id is written as an xs:ID attribute of infEvento.
        /// </summary>
        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    /// <summary>Detalhe do evento: o elemento do evento (evCancMDFe, evEncMDFe, ...).</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TEventoInfEventoDetEvento
    {
        /// <summary>
        /// Because Any is an XmlElement, a detail such as evCancMDFe must first be turned into an
        /// XmlElement and placed here; versaoEvento stays on detEvento.
        /// </summary>
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        [XmlAttribute]
        public string versaoEvento { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retEventoMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetEvento
    {
        /// <summary>
        /// Only infEvento and versao are mapped, so any other child of retEventoMDFe is skipped
        /// when reading.
        /// </summary>
        public TRetEventoInfEvento infEvento { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TRetEventoInfEvento
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public TCOrgaoIBGE cOrgao { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public string chMDFe { get; set; }
        public string tpEvento { get; set; }
        public string xEvento { get; set; }
        public string nSeqEvento { get; set; }
        public string dhRegEvento { get; set; }
        public string nProt { get; set; }

        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    /// <summary>
    /// XmlRoot without a name makes the class name the element name, so evCancMDFe itself is the
    /// element written.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class evCancMDFe
    {
        /// <summary>
        /// The enum has a single member, and an enum's default value is its first member, so
        /// descEvento writes Cancelamento even if never set.
        /// </summary>
        public evCancMDFeDescEvento descEvento { get; set; }
        public string nProt { get; set; }
        public string xJust { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum evCancMDFeDescEvento
    {
        Cancelamento,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class evEncMDFe
    {
        public evEncMDFeDescEvento descEvento { get; set; }
        public string nProt { get; set; }
        /// <summary>
        /// dtEnc and cMun are plain strings; only cUF is checked against an enum.
        /// </summary>
        public string dtEnc { get; set; }
        public TCodUfIBGE_EX cUF { get; set; }
        public string cMun { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum evEncMDFeDescEvento
    {
        Encerramento,
    }

    /// <summary>Evento de pagamento da operação de transporte.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class evPagtoOperMDFe
    {
        /// <summary>
        /// The same one-member default applies here, and the XmlEnum below gives the text written.
        /// </summary>
        public evPagtoOperMDFeDescEvento descEvento { get; set; }
        public string nProt { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum evPagtoOperMDFeDescEvento
    {
        /// <summary>
        /// XmlEnum supplies text with spaces and a hyphen, which a C# identifier cannot hold.
        /// </summary>
        [XmlEnum("Pagamento Operacao MDF-e")] PagamentoOperacaoMDFe,
    }
}
