// Layout classes of the MDF-e 3.00 document (mdfe_v3.00.xsd, mdfeTiposBasico_v3.00.xsd), the modal
// rodoviário (rodo) and the reception of the manifest (enviMDFe, retMDFe, mdfeProc).
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.Class
{
    /// <summary>Manifesto Eletrônico de Documentos Fiscais.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("MDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TMDFe
    {
        /// <summary>
        /// Properties are serialized as child elements in the order declared here, which follows
        /// the schema sequence. Reordering them changes the element order in the XML.
        /// </summary>
        public TMDFeInfMDFe infMDFe { get; set; }
        public TMDFeInfMDFeSupl infMDFeSupl { get; set; }

        /// <summary>
        /// The namespace override puts Signature in the XML-DSig namespace while its parent stays
        /// in the MDF-e one. A null value writes no Signature element.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFe
    {
        public TMDFeInfMDFeIde ide { get; set; }
        public TMDFeInfMDFeEmit emit { get; set; }
        public TMDFeInfMDFeInfModal infModal { get; set; }

        /// <summary>
        /// Each array item becomes its own repeated seg element with no wrapper element; a null
        /// array writes none.
        /// </summary>
        [XmlElement("seg")]
        public TMDFeInfMDFeSeg[] seg { get; set; }

        public TMDFeInfMDFeTot tot { get; set; }

        [XmlAttribute]
        public string versao { get; set; }

        /// <summary>
        /// Declared as xs:ID, so the value has to be a valid XML name. An XML-DSig Reference points
        /// at it with a URI of "#" followed by this value.
        /// </summary>
        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeIde
    {
        /// <summary>
        /// An enum property that is never set holds its first member. An unset cUF therefore
        /// serializes as "11" and an unset tpAmb as "1"; neither is left out.
        /// </summary>
        public TCodUfIBGE cUF { get; set; }
        public TAmb tpAmb { get; set; }
        public string serie { get; set; }
        public string nMDF { get; set; }
        public string cMDF { get; set; }
        public string cDV { get; set; }
        /// <summary>
        /// Dates, numbers and codes in these layouts are plain strings written verbatim, so their
        /// format is set by whoever fills them.
        /// </summary>
        public string dhEmi { get; set; }
        public TMDFeInfMDFeIdeTpEmis tpEmis { get; set; }
        public string verProc { get; set; }
        public string UFIni { get; set; }
        public string UFFim { get; set; }
    }

    /// <summary>Forma de emissão: 1 normal, 2 contingência.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TMDFeInfMDFeIdeTpEmis
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeEmit
    {
        /// <summary>CNPJ ou CPF do emitente, conforme ItemElementName.</summary>
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }

        /// <summary>
        /// The serializer reads this to decide whether Item is written as CNPJ or CPF, and sets it
        /// when reading; XmlIgnore keeps the selector itself out of the XML. Its default is CNPJ,
        /// the first enum member, so a CPF placed in Item without setting this is written as a CNPJ
        /// element.
        /// </summary>
        [XmlIgnore]
        public ItemChoiceType6 ItemElementName { get; set; }

        public string IE { get; set; }
        public string xNome { get; set; }
    }

    /// <summary>Informações do modal: o elemento do modal (rodo) com a versão do seu leiaute.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfModal
    {
        /// <summary>
        /// Holds the modal as a raw element, so its content passes through without a typed
        /// property. The rodo class has its own XmlRoot so that it can be serialized alone into the
        /// element stored here, or read back from it.
        /// </summary>
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        [XmlAttribute]
        public string versaoModal { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeSeg
    {
        public string nApol { get; set; }

        /// <summary>
        /// Repeated nAver elements without a wrapper, handled like seg.
        /// </summary>
        [XmlElement("nAver")]
        public string[] nAver { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeTot
    {
        public string qCTe { get; set; }
        public string qNFe { get; set; }
        public string vCarga { get; set; }
        public string cUnid { get; set; }
        public string qCarga { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeSupl
    {
        public string qrCodMDFe { get; set; }
    }

    /// <summary>Modal rodoviário: o veículo de tração.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class rodo
    {
        public rodoVeicTracao veicTracao { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicTracao
    {
        public string placa { get; set; }
        public string tara { get; set; }
        public string tpRod { get; set; }
        public string tpCar { get; set; }
        public string UF { get; set; }
    }

    /// <summary>Lote de envio de um MDF-e.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("enviMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TEnviMDFe
    {
        public string idLote { get; set; }
        /// <summary>
        /// Written after idLote as a child element named MDFe, with the same content as a
        /// standalone TMDFe.
        /// </summary>
        public TMDFe MDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>Retorno da recepção síncrona do MDF-e.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetMDFe
    {
        public TAmb tpAmb { get; set; }
        public TCodUfIBGE cUF { get; set; }
        public string verAplic { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        /// <summary>
        /// Null when the response has no protMDFe element. Check cStat before reading it.
        /// </summary>
        public TProtMDFe protMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>Consulta do processamento de um lote pelo recibo.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consReciMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsReciMDFe
    {
        public TAmb tpAmb { get; set; }
        public string nRec { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>
    /// Response to consReciMDFe: the retMDFe fields plus nRec echoed back. protMDFe is null here
    /// too when it is absent.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsReciMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsReciMDFe
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string nRec { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public TCodUfIBGE cUF { get; set; }
        public TProtMDFe protMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>MDF-e com o seu protocolo de autorização.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class mdfeProc
    {
        /// <summary>
        /// An XmlRoot without a name takes the class name, so the root element is mdfeProc. It
        /// pairs a signed MDFe with a TProtMDFe.
        /// </summary>
        public TMDFe MDFe { get; set; }
        public TProtMDFe protMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }
}
