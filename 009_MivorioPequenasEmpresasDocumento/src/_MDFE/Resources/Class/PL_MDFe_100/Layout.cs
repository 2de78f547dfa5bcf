// Layout classes of the MDF-e 1.00 schemas (namespace http://www.portalfiscal.inf.br/mdfe): the lot
// with the manifest and its road modal, the events (cancelamento, encerramento, inclusão de condutor),
// the queries and their answers, with the members the code uses. The enums carry the layout codes as
// XmlEnum and the same number as value, as GetEnumMemberWithMember finds them by either.
using System.Xml;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100
{
    #region .: Tipos básicos :.
    /// <summary>
    /// XmlSerializer writes each enum here that has XmlEnum attributes as the attribute text, not
    /// the member name, so tpAmb goes out as "1" or "2". default(TAmb) is 0, which matches no
    /// member, so serializing a request with tpAmb left unset throws an InvalidOperationException.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TAmb
    {
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
    }

    /// <summary>
    /// Each member's value equals the code it is written as: (TCodUfIBGE)35 is Item35 and is
    /// written "35". The list has gaps, so casting an int that is not listed, such as 34, gives a
    /// value the serializer rejects.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TCodUfIBGE
    {
        [XmlEnum("11")] Item11 = 11, [XmlEnum("12")] Item12 = 12, [XmlEnum("13")] Item13 = 13, [XmlEnum("14")] Item14 = 14,
        [XmlEnum("15")] Item15 = 15, [XmlEnum("16")] Item16 = 16, [XmlEnum("17")] Item17 = 17, [XmlEnum("21")] Item21 = 21,
        [XmlEnum("22")] Item22 = 22, [XmlEnum("23")] Item23 = 23, [XmlEnum("24")] Item24 = 24, [XmlEnum("25")] Item25 = 25,
        [XmlEnum("26")] Item26 = 26, [XmlEnum("27")] Item27 = 27, [XmlEnum("28")] Item28 = 28, [XmlEnum("29")] Item29 = 29,
        [XmlEnum("31")] Item31 = 31, [XmlEnum("32")] Item32 = 32, [XmlEnum("33")] Item33 = 33, [XmlEnum("35")] Item35 = 35,
        [XmlEnum("41")] Item41 = 41, [XmlEnum("42")] Item42 = 42, [XmlEnum("43")] Item43 = 43, [XmlEnum("50")] Item50 = 50,
        [XmlEnum("51")] Item51 = 51, [XmlEnum("52")] Item52 = 52, [XmlEnum("53")] Item53 = 53,
    }

    /// <summary>Órgão que recebe o evento: o código IBGE da UF.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TCOrgaoIBGE
    {
        /// <summary>
        /// This enum has the same numbers as TCodUfIBGE but is a separate type. A code therefore
        /// moves between them only by a cast through int, which keeps the number:
        /// (TCOrgaoIBGE)(int)TCodUfIBGE.Item43 is Item43.
        /// </summary>
        [XmlEnum("11")] Item11 = 11, [XmlEnum("12")] Item12 = 12, [XmlEnum("13")] Item13 = 13, [XmlEnum("14")] Item14 = 14,
        [XmlEnum("15")] Item15 = 15, [XmlEnum("16")] Item16 = 16, [XmlEnum("17")] Item17 = 17, [XmlEnum("21")] Item21 = 21,
        [XmlEnum("22")] Item22 = 22, [XmlEnum("23")] Item23 = 23, [XmlEnum("24")] Item24 = 24, [XmlEnum("25")] Item25 = 25,
        [XmlEnum("26")] Item26 = 26, [XmlEnum("27")] Item27 = 27, [XmlEnum("28")] Item28 = 28, [XmlEnum("29")] Item29 = 29,
        [XmlEnum("31")] Item31 = 31, [XmlEnum("32")] Item32 = 32, [XmlEnum("33")] Item33 = 33, [XmlEnum("35")] Item35 = 35,
        [XmlEnum("41")] Item41 = 41, [XmlEnum("42")] Item42 = 42, [XmlEnum("43")] Item43 = 43, [XmlEnum("50")] Item50 = 50,
        [XmlEnum("51")] Item51 = 51, [XmlEnum("52")] Item52 = 52, [XmlEnum("53")] Item53 = 53,
    }

    /// <summary>Sigla da UF (EX: exterior).</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TUf
    {
        /// <summary>
        /// These members have neither XmlEnum nor explicit values. They are written by name, such
        /// as "SP", and numbered by position, so AC is 0 and EX is 27. An int cast to TUf is an
        /// index into this list, not a code. An unset TUf property is AC and serializes without
        /// error.
        /// </summary>
        AC, AL, AM, AP, BA, CE, DF, ES, GO, MA, MG, MS, MT, PA, PB, PE, PI, PR, RJ, RN, RO, RR, RS, SC, SE, SP, TO, EX,
    }

    /// <summary>
    /// Written as "1" or "2". As with TAmb, 0 is not a member, so tpEmit must be set before
    /// serializing.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TEmit
    {
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
    }

    /// <summary>
    /// Item58 is the only member. default(TModMD) is 0, which is not a member, so mod must be set
    /// to Item58 explicitly even though there is no other choice.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TModMD
    {
        [XmlEnum("58")] Item58 = 58,
    }

    /// <summary>
    /// Written as "1" to "4", with each value equal to its code. Value 0 has no member, so an unset
    /// modal fails serialization.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TModalMD
    {
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
        [XmlEnum("3")] Item3 = 3,
        [XmlEnum("4")] Item4 = 4,
    }

    /// <summary>
    /// The written text equals the number, so (TtipoUnidTransp)6 is written "6". Value 0 has no
    /// member.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TtipoUnidTransp
    {
        [XmlEnum("1")] Item1 = 1, [XmlEnum("2")] Item2 = 2, [XmlEnum("3")] Item3 = 3, [XmlEnum("4")] Item4 = 4,
        [XmlEnum("5")] Item5 = 5, [XmlEnum("6")] Item6 = 6, [XmlEnum("7")] Item7 = 7,
    }

    /// <summary>
    /// Written as "1" to "4". An unset tpUnidCarga (0) is not a member and cannot be serialized.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TtipoUnidCarga
    {
        [XmlEnum("1")] Item1 = 1, [XmlEnum("2")] Item2 = 2, [XmlEnum("3")] Item3 = 3, [XmlEnum("4")] Item4 = 4,
    }

    /// <summary>Escolha CNPJ/CPF de autXML.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe", IncludeInSchema = false)]
    public enum ItemChoiceType
    {
        /// <summary>
        /// These member names must match the element names in the XmlElement attributes on
        /// TMDFeInfMDFeAutXML.Item, because the serializer picks the element by name and fails to
        /// build if one is missing. CNPJ is 0, so if ItemElementName is never set, Item is written
        /// as &lt;CNPJ&gt;.
        /// </summary>
        CNPJ,
        CPF,
    }

    /// <summary>Escolha CNPJ/CPF do proprietário do veículo de tração.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe", IncludeInSchema = false)]
    public enum ItemChoiceType1
    {
        /// <summary>
        /// This is the choice enum for rodoVeicTracaoProp and follows the same rule. Renaming a
        /// member here breaks the serializer for that class only.
        /// </summary>
        CNPJ,
        CPF,
    }

    /// <summary>Escolha CNPJ/CPF do proprietário do reboque.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe", IncludeInSchema = false)]
    public enum ItemChoiceType2
    {
        /// <summary>
        /// This is the choice enum for rodoVeicReboqueProp. It defaults to CNPJ just like the other
        /// two.
        /// </summary>
        CNPJ,
        CPF,
    }

    /// <summary>Assinatura XMLDSig, guardada como os elementos e atributos que a compõem.</summary>
    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public class SignatureType
    {
        /// <summary>
        /// Every child element of Signature is kept as a raw XmlElement. A signature read from XML
        /// can therefore be written back element for element without any XMLDSig classes. Nothing
        /// in these classes builds or checks the signature.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }

        /// <summary>
        /// Holds the attributes of the Signature element itself, kept the same raw way so a round
        /// trip does not drop them.
        /// </summary>
        [XmlAnyAttribute]
        public XmlAttribute[] AnyAttr { get; set; }
    }
    #endregion

    #region .: MDF-e :.
    /// <summary>
    /// This is the root sent for transmission: &lt;enviMDFe versao&gt; with idLote and then the
    /// manifest. MDFe is a single property, not an array, so a lot built from this class holds
    /// exactly one MDF-e.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("enviMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TEnviMDFe
    {
        /// <summary>
        /// idLote is a string, so its digits are written exactly as assigned, leading zeros
        /// included, with no numeric formatting.
        /// </summary>
        public string idLote { get; set; }
        public TMDFe MDFe { get; set; }

        /// <summary>
        /// versao is written as an attribute of enviMDFe. If it is null, the attribute is left out.
        /// </summary>
        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>
    /// The XmlRoot lets a manifest be serialized or read on its own as &lt;MDFe&gt;, outside a lot,
    /// as well as inside TEnviMDFe.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("MDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TMDFe
    {
        public TMDFeInfMDFe infMDFe { get; set; }

        /// <summary>
        /// Signature is written in the XMLDSig namespace even though the class lives in the MDF-e
        /// namespace. A null Signature is omitted, so an unsigned manifest serializes without it.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }
    }

    /// <summary>
    /// This is an anonymous type, so the schema has no named type for it. It appears only as the
    /// infMDFe child of MDFe.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFe
    {
        public TMDFeInfMDFeIde ide { get; set; }
        public TMDFeInfMDFeEmit emit { get; set; }
        public TMDFeInfMDFeInfModal infModal { get; set; }

        /// <summary>
        /// XmlArrayItem without XmlElement produces one &lt;infDoc&gt; wrapper with an
        /// &lt;infMunDescarga&gt; for each entry. A null array omits the wrapper, while an empty
        /// array still writes an empty &lt;infDoc/&gt;.
        /// </summary>
        [XmlArrayItem("infMunDescarga", IsNullable = false)]
        public TMDFeInfMDFeInfMunDescarga[] infDoc { get; set; }

        public TMDFeInfMDFeTot tot { get; set; }

        /// <summary>
        /// XmlElement on an array writes one &lt;lacres&gt; element per entry directly under
        /// infMDFe, with no wrapper. A null or empty array writes none. autXML below works the same
        /// way.
        /// </summary>
        [XmlElement("lacres")]
        public TMDFeInfMDFeLacres[] lacres { get; set; }

        [XmlElement("autXML")]
        public TMDFeInfMDFeAutXML[] autXML { get; set; }

        public TMDFeInfMDFeInfAdic infAdic { get; set; }

        [XmlAttribute]
        public string versao { get; set; }

        /// <summary>
        /// Id is serialized as xs:ID. Its values are XML names, so they cannot begin with a digit.
        /// </summary>
        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeIde
    {
        /// <summary>
        /// cUF and the other enum fields of ide are value types and are always written. cUF, tpAmb,
        /// tpEmit, mod, modal and tpEmis have no member for 0, so each must be set.
        /// </summary>
        public TCodUfIBGE cUF { get; set; }
        public TAmb tpAmb { get; set; }
        public TEmit tpEmit { get; set; }
        public TModMD mod { get; set; }
        /// <summary>
        /// serie, nMDF, cMDF and cDV are strings, and no padding or check-digit work happens here.
        /// The text goes into the XML exactly as assigned.
        /// </summary>
        public string serie { get; set; }
        public string nMDF { get; set; }
        public string cMDF { get; set; }
        public string cDV { get; set; }
        public TModalMD modal { get; set; }
        /// <summary>
        /// dhEmi is a string, so the serializer applies no date format. The caller's text is
        /// written verbatim, and null omits the element.
        /// </summary>
        public string dhEmi { get; set; }
        public TMDFeInfMDFeIdeTpEmis tpEmis { get; set; }
        /// <summary>
        /// procEmi defaults to Item0, a defined member, so an unset procEmi is written as "0"
        /// without error.
        /// </summary>
        public TMDFeInfMDFeIdeProcEmi procEmi { get; set; }
        public string verProc { get; set; }
        /// <summary>
        /// UFIni and UFFim are always written. If left unset, both are AC, the first TUf member.
        /// </summary>
        public TUf UFIni { get; set; }
        public TUf UFFim { get; set; }

        /// <summary>
        /// One &lt;infMunCarrega&gt; is written per entry with no wrapper. Each entry carries the
        /// municipality code and name as plain strings.
        /// </summary>
        [XmlElement("infMunCarrega")]
        public TMDFeInfMDFeIdeInfMunCarrega[] infMunCarrega { get; set; }

        /// <summary>
        /// Each &lt;infPercurso&gt; carries only a UF. Entries are written in array order.
        /// </summary>
        [XmlElement("infPercurso")]
        public TMDFeInfMDFeIdeInfPercurso[] infPercurso { get; set; }

        /// <summary>
        /// dhIniViagem is an optional string. Null leaves the element out.
        /// </summary>
        public string dhIniViagem { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TMDFeInfMDFeIdeTpEmis
    {
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
    }

    /// <summary>
    /// Only codes 0 and 3 are listed. Item0 is the default, so an unset procEmi still serializes.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TMDFeInfMDFeIdeProcEmi
    {
        [XmlEnum("0")] Item0 = 0,
        [XmlEnum("3")] Item3 = 3,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeIdeInfMunCarrega
    {
        public string cMunCarrega { get; set; }
        public string xMunCarrega { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeIdeInfPercurso
    {
        public TUf UFPer { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeEmit
    {
        public string CNPJ { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        /// <summary>
        /// The address uses the named type TEndeEmi. A null enderEmit omits the whole element.
        /// </summary>
        public TEndeEmi enderEmit { get; set; }
    }

    /// <summary>Endereço do emitente.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TEndeEmi
    {
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        /// <summary>
        /// cMun and CEP are strings, written as given. UF below is a value type and is always
        /// written.
        /// </summary>
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string CEP { get; set; }
        public TUf UF { get; set; }
        public string fone { get; set; }
        public string email { get; set; }
    }

    /// <summary>Informações do modal: Any é o elemento do modal (rodo).</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfModal
    {
        /// <summary>
        /// Any holds the modal element as raw XML. To fill it, serialize a rodo to an XmlElement
        /// and assign it here. When reading, the modal arrives as this raw element and needs its
        /// own deserialization into rodo.
        /// </summary>
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        /// <summary>
        /// versaoModal is written as an attribute of infModal, beside the raw modal element.
        /// </summary>
        [XmlAttribute]
        public string versaoModal { get; set; }
    }

    /// <summary>
    /// Lists, for one unloading municipality, the CT-e, NF-e and MDF-e documents unloaded there.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfMunDescarga
    {
        public string cMunDescarga { get; set; }
        public string xMunDescarga { get; set; }

        /// <summary>
        /// infCTe, infNFe and infMDFeTransp are separate arrays, so every infCTe is written before
        /// any infNFe, and those before any infMDFeTransp, whatever order the caller added them in.
        /// </summary>
        [XmlElement("infCTe")]
        public TMDFeInfMDFeInfMunDescargaInfCTe[] infCTe { get; set; }

        [XmlElement("infNFe")]
        public TMDFeInfMDFeInfMunDescargaInfNFe[] infNFe { get; set; }

        [XmlElement("infMDFeTransp")]
        public TMDFeInfMDFeInfMunDescargaInfMDFeTransp[] infMDFeTransp { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfMunDescargaInfCTe
    {
        public string chCTe { get; set; }
        /// <summary>
        /// SegCodBarra is optional. Null omits it.
        /// </summary>
        public string SegCodBarra { get; set; }

        /// <summary>
        /// One &lt;infUnidTransp&gt; is written per entry directly under the document, with no
        /// wrapper.
        /// </summary>
        [XmlElement("infUnidTransp")]
        public TUnidadeTransp[] infUnidTransp { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfMunDescargaInfNFe
    {
        public string chNFe { get; set; }
        public string SegCodBarra { get; set; }

        [XmlElement("infUnidTransp")]
        public TUnidadeTransp[] infUnidTransp { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfMunDescargaInfMDFeTransp
    {
        /// <summary>
        /// The key of the transported MDF-e, written as assigned.
        /// </summary>
        public string chMDFe { get; set; }

        [XmlElement("infUnidTransp")]
        public TUnidadeTransp[] infUnidTransp { get; set; }
    }

    /// <summary>Unidade de transporte, com os seus lacres e unidades de carga.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TUnidadeTransp
    {
        /// <summary>
        /// tpUnidTransp is always written. Its default of 0 has no member, so it must be set.
        /// </summary>
        public TtipoUnidTransp tpUnidTransp { get; set; }
        public string idUnidTransp { get; set; }

        /// <summary>
        /// One &lt;lacUnidTransp&gt; is written per seal, and each element holds only nLacre.
        /// </summary>
        [XmlElement("lacUnidTransp")]
        public TUnidadeTranspLacUnidTransp[] lacUnidTransp { get; set; }

        [XmlElement("infUnidCarga")]
        public TUnidCarga[] infUnidCarga { get; set; }

        /// <summary>
        /// qtdRat is a string, so any decimal text goes out as assigned. Null omits it.
        /// </summary>
        public string qtdRat { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TUnidadeTranspLacUnidTransp
    {
        public string nLacre { get; set; }
    }

    /// <summary>Unidade de carga, com os seus lacres.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TUnidCarga
    {
        /// <summary>
        /// tpUnidCarga is always written and must be set, because 0 is not a member.
        /// </summary>
        public TtipoUnidCarga tpUnidCarga { get; set; }
        public string idUnidCarga { get; set; }

        [XmlElement("lacUnidCarga")]
        public TUnidCargaLacUnidCarga[] lacUnidCarga { get; set; }

        public string qtdRat { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TUnidCargaLacUnidCarga
    {
        public string nLacre { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeTot
    {
        /// <summary>
        /// The totals are plain strings supplied by the caller. Nothing in these classes counts the
        /// infCTe, infNFe or infMDFeTransp entries in infDoc.
        /// </summary>
        public string qCTe { get; set; }
        public string qNFe { get; set; }
        public string qMDFe { get; set; }
        /// <summary>
        /// vCarga and qCarga are strings, so the decimal separator and number of places come from
        /// the assigned text.
        /// </summary>
        public string vCarga { get; set; }
        /// <summary>
        /// cUnid is always written. An unset value is 0, which is not a member.
        /// </summary>
        public TMDFeInfMDFeTotCUnid cUnid { get; set; }
        public string qCarga { get; set; }
    }

    /// <summary>Unidade do peso bruto: 01 KG, 02 TON.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TMDFeInfMDFeTotCUnid
    {
        /// <summary>
        /// Values are written with two digits: Item01 has value 1 and is written "01". A cast
        /// (TMDFeInfMDFeTotCUnid)2 is written "02".
        /// </summary>
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeLacres
    {
        public string nLacre { get; set; }
    }

    /// <summary>Autorizado a obter o XML: CNPJ ou CPF, conforme ItemElementName.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeAutXML
    {
        /// <summary>
        /// Item holds the document number, and ItemElementName picks which element name is written.
        /// For example, Item set to an 11-digit string with ItemElementName = CPF writes
        /// &lt;CPF&gt;…&lt;/CPF&gt;.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }

        /// <summary>
        /// XmlIgnore keeps the selector out of the XML. When reading, the serializer sets it from
        /// the element name it found.
        /// </summary>
        [XmlIgnore]
        public ItemChoiceType ItemElementName { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TMDFeInfMDFeInfAdic
    {
        /// <summary>
        /// Both fields are optional strings. Null omits each.
        /// </summary>
        public string infAdFisco { get; set; }
        public string infCpl { get; set; }
    }
    #endregion

    #region .: Modal rodoviário :.
    /// <summary>
    /// XmlRoot without a name makes the element &lt;rodo&gt; in the MDF-e namespace. That lets this
    /// class be serialized on its own and then placed into infModal.Any.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class rodo
    {
        public string RNTRC { get; set; }

        /// <summary>
        /// One &lt;CIOT&gt; element is written per string, with no wrapper. Null writes none.
        /// </summary>
        [XmlElement("CIOT")]
        public string[] CIOT { get; set; }

        public rodoVeicTracao veicTracao { get; set; }

        /// <summary>
        /// One &lt;veicReboque&gt; element is written per trailer. A null array writes none.
        /// </summary>
        [XmlElement("veicReboque")]
        public rodoVeicReboque[] veicReboque { get; set; }

        /// <summary>
        /// XmlArrayItem produces a single &lt;valePed&gt; wrapper with a &lt;disp&gt; per entry. An
        /// empty array writes an empty &lt;valePed/&gt;, and null writes nothing.
        /// </summary>
        [XmlArrayItem("disp", IsNullable = false)]
        public rodoDisp[] valePed { get; set; }

        public string codAgPorto { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicTracao
    {
        public string cInt { get; set; }
        public string placa { get; set; }
        public string RENAVAM { get; set; }
        /// <summary>
        /// tara, capKG and capM3 are strings written as assigned. Null capKG or capM3 is omitted.
        /// </summary>
        public string tara { get; set; }
        public string capKG { get; set; }
        public string capM3 { get; set; }
        public rodoVeicTracaoProp prop { get; set; }

        /// <summary>
        /// One &lt;condutor&gt; is written per driver, in array order.
        /// </summary>
        [XmlElement("condutor")]
        public rodoVeicTracaoCondutor[] condutor { get; set; }

        /// <summary>
        /// tpRod and tpCar are value types and are always written. tpRod has no member for 0 and
        /// must be set, while an unset tpCar is Item00 and goes out as "00".
        /// </summary>
        public rodoVeicTracaoTpRod tpRod { get; set; }
        public rodoVeicTracaoTpCar tpCar { get; set; }
        public TUf UF { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicTracaoProp
    {
        /// <summary>
        /// This is the same choice pattern as autXML, driven by ItemChoiceType1. If ItemElementName
        /// is unset, Item is written as CNPJ.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }

        [XmlIgnore]
        public ItemChoiceType1 ItemElementName { get; set; }

        public string RNTRC { get; set; }
        public string xNome { get; set; }
        public string IE { get; set; }
        public TUf UF { get; set; }
        /// <summary>
        /// tpProp defaults to Item0, written "0".
        /// </summary>
        public rodoVeicTracaoPropTpProp tpProp { get; set; }
    }

    /// <summary>Tipo de proprietário: 0 TAC agregado, 1 TAC independente, 2 outros.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum rodoVeicTracaoPropTpProp
    {
        [XmlEnum("0")] Item0 = 0,
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicTracaoCondutor
    {
        public string xNome { get; set; }
        public string CPF { get; set; }
    }

    /// <summary>Tipo de rodado: 01 truck, 02 toco, 03 cavalo mecânico, 04 VAN, 05 utilitário, 06 outros.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum rodoVeicTracaoTpRod
    {
        /// <summary>
        /// Each value is written as two digits: Item04 has value 4 and is written "04".
        /// </summary>
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
        [XmlEnum("06")] Item06 = 6,
    }

    /// <summary>Tipo de carroceria: 00 não aplicável, 01 aberta, 02 fechada/baú, 03 granelera, 04 porta container, 05 sider.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum rodoVeicTracaoTpCar
    {
        /// <summary>
        /// Item00 has value 0, so it is the default of any unset tpCar.
        /// </summary>
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
    }

    /// <summary>
    /// Unlike the tração class, a trailer has no condutor list and no tpRod.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicReboque
    {
        public string cInt { get; set; }
        public string placa { get; set; }
        public string RENAVAM { get; set; }
        public string tara { get; set; }
        public string capKG { get; set; }
        public string capM3 { get; set; }
        public rodoVeicReboqueProp prop { get; set; }
        /// <summary>
        /// tpCar is always written and defaults to "00".
        /// </summary>
        public rodoVeicReboqueTpCar tpCar { get; set; }
        public TUf UF { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoVeicReboqueProp
    {
        /// <summary>
        /// The choice is driven by ItemChoiceType2 and defaults to CNPJ.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }

        [XmlIgnore]
        public ItemChoiceType2 ItemElementName { get; set; }

        public string RNTRC { get; set; }
        public string xNome { get; set; }
        public string IE { get; set; }
        public TUf UF { get; set; }
        public rodoVeicReboquePropTpProp tpProp { get; set; }
    }

    /// <summary>
    /// The codes equal those of rodoVeicTracaoPropTpProp, but this is a separate type. Copying a
    /// value needs a cast through int, which keeps the number.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum rodoVeicReboquePropTpProp
    {
        [XmlEnum("0")] Item0 = 0,
        [XmlEnum("1")] Item1 = 1,
        [XmlEnum("2")] Item2 = 2,
    }

    /// <summary>
    /// The numbers match rodoVeicTracaoTpCar, so (rodoVeicReboqueTpCar)(int)tracao.tpCar carries
    /// the same code.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum rodoVeicReboqueTpCar
    {
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
    }

    /// <summary>Dispositivo de vale-pedágio (valePed/disp).</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class rodoDisp
    {
        /// <summary>
        /// All three fields are strings written as assigned. Null omits each.
        /// </summary>
        public string CNPJForn { get; set; }
        public string CNPJPg { get; set; }
        public string nCompra { get; set; }
    }
    #endregion

    #region .: Eventos :.
    /// <summary>
    /// This is the &lt;eventoMDFe&gt; root, with the signature beside infEvento and versao as an
    /// attribute.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("eventoMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TEvento
    {
        public TEventoInfEvento infEvento { get; set; }

        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TEventoInfEvento
    {
        /// <summary>
        /// cOrgao and tpAmb are always written and have no member for 0, so both must be set.
        /// </summary>
        public TCOrgaoIBGE cOrgao { get; set; }
        public TAmb tpAmb { get; set; }
        public string CNPJ { get; set; }
        public string chMDFe { get; set; }
        public string dhEvento { get; set; }
        /// <summary>
        /// tpEvento and nSeqEvento are strings, so their codes and any zero padding go out exactly
        /// as assigned.
        /// </summary>
        public string tpEvento { get; set; }
        public string nSeqEvento { get; set; }
        public TEventoInfEventoDetEvento detEvento { get; set; }

        /// <summary>
        /// Like the manifest's Id, this is serialized as xs:ID, so it cannot begin with a digit.
        /// </summary>
        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    /// <summary>Detalhe do evento: Any é o elemento do evento (evCancMDFe, evEncMDFe, evIncCondutorMDFe).</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TEventoInfEventoDetEvento
    {
        /// <summary>
        /// Holds one event element as raw XML. evCancMDFe, evEncMDFe and evIncCondutorMDFe each
        /// have an XmlRoot, so each can be serialized on its own and assigned here.
        /// </summary>
        [XmlAnyElement]
        public XmlElement Any { get; set; }

        [XmlAttribute]
        public string versaoEvento { get; set; }
    }

    /// <summary>
    /// This class maps only cStat, xMotivo and nProt. XmlSerializer skips the answer's other
    /// elements when reading, so they are not available from these classes.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retEventoMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetEvento
    {
        public TRetEventoInfEvento infEvento { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TRetEventoInfEvento
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public string nProt { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class evCancMDFe
    {
        /// <summary>
        /// descEvento has a single member with value 0, so even when unset it is written
        /// "Cancelamento".
        /// </summary>
        public evCancMDFeDescEvento descEvento { get; set; }
        public string nProt { get; set; }
        /// <summary>
        /// xJust is a string written as given. Null omits it.
        /// </summary>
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
        /// dtEnc is a string, so no date format is applied. cUF below must be set because 0 is not
        /// a TCodUfIBGE member.
        /// </summary>
        public string dtEnc { get; set; }
        public TCodUfIBGE cUF { get; set; }
        public string cMun { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum evEncMDFeDescEvento
    {
        /// <summary>
        /// With no XmlEnum, the member name itself is the written text.
        /// </summary>
        Encerramento,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot(Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class evIncCondutorMDFe
    {
        public evIncCondutorMDFeDescEvento descEvento { get; set; }
        public evIncCondutorMDFeCondutor condutor { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum evIncCondutorMDFeDescEvento
    {
        /// <summary>
        /// XmlEnum supplies text with a space, "Inclusao Condutor", which a member name cannot
        /// hold. As value 0 it is also the default.
        /// </summary>
        [XmlEnum("Inclusao Condutor")] InclusaoCondutor,
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class evIncCondutorMDFeCondutor
    {
        public string xNome { get; set; }
        public string CPF { get; set; }
    }
    #endregion

    #region .: Consultas :.
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consStatServMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsStatServ
    {
        /// <summary>
        /// tpAmb must be set. xServ is a string and goes out exactly as assigned.
        /// </summary>
        public TAmb tpAmb { get; set; }
        public string xServ { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsStatServMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsStatServ
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consSitMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsSitMDFe
    {
        public TAmb tpAmb { get; set; }
        public string xServ { get; set; }
        /// <summary>
        /// chMDFe is the key whose situation is queried, written as given.
        /// </summary>
        public string chMDFe { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsSitMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsSitMDFe
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consMDFeNaoEnc", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsMDFeNaoEnc
    {
        public TAmb tpAmb { get; set; }
        public string xServ { get; set; }
        /// <summary>
        /// CNPJ is a plain string, and no formatting is applied.
        /// </summary>
        public string CNPJ { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsMDFeNaoEnc", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsMDFeNaoEnc
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }

        /// <summary>
        /// One &lt;infMDFe&gt; is written per open manifest, directly under the root, each with its
        /// key and protocol.
        /// </summary>
        [XmlElement("infMDFe")]
        public TRetConsMDFeNaoEncInfMDFe[] infMDFe { get; set; }
    }

    /// <summary>MDF-e não encerrado: a chave e o protocolo de autorização.</summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("infMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsMDFeNaoEncInfMDFe
    {
        public string chMDFe { get; set; }
        public string nProt { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retEnviMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetEnviMDFe
    {
        public TRetEnviMDFeInfRec infRec { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TRetEnviMDFeInfRec
    {
        /// <summary>
        /// nRec has the same element name as TConsReciMDFe.nRec and is kept as a string.
        /// </summary>
        public string nRec { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("consReciMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TConsReciMDFe
    {
        public TAmb tpAmb { get; set; }
        /// <summary>
        /// tpAmb must be set. nRec is written verbatim.
        /// </summary>
        public string nRec { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    [XmlRoot("retConsReciMDFe", Namespace = "http://www.portalfiscal.inf.br/mdfe", IsNullable = false)]
    public class TRetConsReciMDFe
    {
        /// <summary>
        /// A single protMDFe property, not an array.
        /// </summary>
        public TProtMDFe protMDFe { get; set; }
    }

    /// <summary>Protocolo do MDF-e do lote: a chave, o número do protocolo e a situação.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TProtMDFe
    {
        public TProtMDFeInfProt infProt { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TProtMDFeInfProt
    {
        /// <summary>
        /// All four fields are strings. cStat is not parsed, so comparisons use its text.
        /// </summary>
        public string chMDFe { get; set; }
        public string nProt { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }
    #endregion
}
