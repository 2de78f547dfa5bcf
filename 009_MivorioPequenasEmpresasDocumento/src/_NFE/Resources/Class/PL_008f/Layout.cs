// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f
{
    /// <summary>
    /// Member names double as element names: when TNFeInfNFeEmit.ItemElementName is CPF, the string
    /// in Item is written inside a CPF element. CNPJ is 0, so a new emitter writes Item as CNPJ
    /// unless told otherwise.
    /// </summary>
    public enum ItemChoiceType2
    {
        CNPJ,
        CPF,
    }
    /// <summary>
    /// TNFeInfNFeDest.ItemElementName uses this enum, which adds idEstrangeiro as a third element
    /// name. CNPJ is the default 0, so a recipient given by CPF or idEstrangeiro needs
    /// ItemElementName set explicitly; otherwise the text in Item lands inside a CNPJ element.
    /// </summary>
    public enum ItemChoiceType3
    {
        CNPJ,
        CPF,
        idEstrangeiro,
    }
    /// <summary>
    /// This enum drives TLocal.Item for both retirada and entrega. It has the same two names as
    /// ItemChoiceType2 but is a separate type, so an emitter's choice must be cast. The cast keeps
    /// the name, because CNPJ is 0 and CPF is 1 in both.
    /// </summary>
    public enum ItemChoiceType4
    {
        CNPJ,
        CPF,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Every child element of the Signature node is held as a raw XmlElement instead of typed
        /// members. Ready-made signature XML can be attached as nodes, and a parsed signature keeps
        /// all of its child elements.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Attributes of the Signature element that match no member are gathered here when reading
        /// and written back as they are. A null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    /// <summary>
    /// No member has an explicit value, so Item1 is 0 and Item2 is 1 underneath, while the XML text
    /// is "1" and "2". A new object's tpAmb already writes "1", and casting the integer 2 gives a
    /// value with no member, which XmlSerializer refuses to write. The Evento_Canc_PL_v1_01 TAmb
    /// has the same layout, so a cast between the two keeps the meaning.
    /// </summary>
    public enum TAmb
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2,
    }
    /// <summary>
    /// Each member's value equals its XML text, so an integer CFOP converts by a plain cast:
    /// (TCfop)6102 is Item6102 and is written as "6102". Any code outside these nine, and the
    /// default 0, has no member, and XmlSerializer refuses to write such a value.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TCfop
    {
        [System.Xml.Serialization.XmlEnum("5101")]
        Item5101 = 5101,
        [System.Xml.Serialization.XmlEnum("5102")]
        Item5102 = 5102,
        [System.Xml.Serialization.XmlEnum("5103")]
        Item5103 = 5103,
        [System.Xml.Serialization.XmlEnum("5405")]
        Item5405 = 5405,
        [System.Xml.Serialization.XmlEnum("5949")]
        Item5949 = 5949,
        [System.Xml.Serialization.XmlEnum("6101")]
        Item6101 = 6101,
        [System.Xml.Serialization.XmlEnum("6102")]
        Item6102 = 6102,
        [System.Xml.Serialization.XmlEnum("6108")]
        Item6108 = 6108,
        [System.Xml.Serialization.XmlEnum("6949")]
        Item6949 = 6949,
    }
    /// <summary>
    /// Values again equal the XML text. TUf and TUfEmi use the same numbers with two-letter text,
    /// so (TCodUfIBGE)(int)TUf.SP gives Item35. TUf.EX, which is 99, has no counterpart here, and
    /// the default 0 is not a member either.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TCodUfIBGE
    {
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
        [System.Xml.Serialization.XmlEnum("13")]
        Item13 = 13,
        [System.Xml.Serialization.XmlEnum("14")]
        Item14 = 14,
        [System.Xml.Serialization.XmlEnum("15")]
        Item15 = 15,
        [System.Xml.Serialization.XmlEnum("16")]
        Item16 = 16,
        [System.Xml.Serialization.XmlEnum("17")]
        Item17 = 17,
        [System.Xml.Serialization.XmlEnum("21")]
        Item21 = 21,
        [System.Xml.Serialization.XmlEnum("22")]
        Item22 = 22,
        [System.Xml.Serialization.XmlEnum("23")]
        Item23 = 23,
        [System.Xml.Serialization.XmlEnum("24")]
        Item24 = 24,
        [System.Xml.Serialization.XmlEnum("25")]
        Item25 = 25,
        [System.Xml.Serialization.XmlEnum("26")]
        Item26 = 26,
        [System.Xml.Serialization.XmlEnum("27")]
        Item27 = 27,
        [System.Xml.Serialization.XmlEnum("28")]
        Item28 = 28,
        [System.Xml.Serialization.XmlEnum("29")]
        Item29 = 29,
        [System.Xml.Serialization.XmlEnum("31")]
        Item31 = 31,
        [System.Xml.Serialization.XmlEnum("32")]
        Item32 = 32,
        [System.Xml.Serialization.XmlEnum("33")]
        Item33 = 33,
        [System.Xml.Serialization.XmlEnum("35")]
        Item35 = 35,
        [System.Xml.Serialization.XmlEnum("41")]
        Item41 = 41,
        [System.Xml.Serialization.XmlEnum("42")]
        Item42 = 42,
        [System.Xml.Serialization.XmlEnum("43")]
        Item43 = 43,
        [System.Xml.Serialization.XmlEnum("50")]
        Item50 = 50,
        [System.Xml.Serialization.XmlEnum("51")]
        Item51 = 51,
        [System.Xml.Serialization.XmlEnum("52")]
        Item52 = 52,
        [System.Xml.Serialization.XmlEnum("53")]
        Item53 = 53,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TConsSitNFe
    {
        /// <summary>
        /// chNFe is plain text written as given. Nothing here checks its length or digits, and a
        /// null value makes XmlSerializer leave the element out.
        /// </summary>
        public string chNFe { get; set; }
        /// <summary>
        /// CONSULTAR, the only member, is the default 0. It has no XmlEnum, so it is written as its
        /// own name, and a new object already writes CONSULTAR.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TConsSitNFeXServ xServ { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TAmb tpAmb { get; set; }
        /// <summary>
        /// The single member Item310 is 0 underneath and written as "310". A new TConsSitNFe
        /// already carries that text without any assignment.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TVerConsSitNFe versao { get; set; }
    }
    public enum TConsSitNFeXServ
    {
        CONSULTAR,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TConsStatServ
    {
        /// <summary>
        /// This is the same TAmb as elsewhere in this namespace; a new request writes "1" here
        /// until Item2 is assigned.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TAmb tpAmb { get; set; }
        /// <summary>
        /// The default 0 is not a member of TCodUfIBGE, so cUF must be assigned before the request
        /// can be serialized, for example Item35 for the text "35".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// versao is written as an attribute of the root element rather than as a child; a null
        /// value leaves the attribute out.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// STATUS is the only member and the default. It has no XmlEnum, so it is written as the
        /// word STATUS.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TConsStatServXServ xServ { get; set; }
    }
    public enum TConsStatServXServ
    {
        STATUS,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TEndereco
    {
        /// <summary>
        /// The address strings are written exactly as held. None of them is trimmed, padded or
        /// checked here, so length and character limits rest with whoever fills the object.
        /// </summary>
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        /// <summary>
        /// cMun is text, not a number, so leading zeros put in by the caller survive serialization
        /// unchanged.
        /// </summary>
        public string cMun { get; set; }
        public string xMun { get; set; }
        /// <summary>
        /// TUf writes the two-letter code, not the number: UF = TUf.RS, whose value is 43, produces
        /// "RS". Unlike TUfEmi it also offers EX (99). Its default 0 is not a member, so UF has to
        /// be set before writing.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TUf UF { get; set; }
        public string CEP { get; set; }
        /// <summary>
        /// Tpais gives Item1058 the explicit value 1058, so (Tpais)1058 works. A new object holds
        /// 0, which has no member, so cPais must be set. TEnderEmi.cPais behaves the opposite way
        /// because its enum has no explicit value.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Tpais cPais { get; set; }
        public string xPais { get; set; }
        /// <summary>
        /// A null fone is omitted from the output rather than written as an empty element.
        /// </summary>
        public string fone { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TEnderEmi
    {
        /// <summary>
        /// TEnderEmi repeats the address fields of TEndereco but is a separate type, so one cannot
        /// be assigned to the other. Each property has to be copied, and UF and cPais use different
        /// enum types.
        /// </summary>
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        /// <summary>
        /// TUfEmi has the same numbers and letters as TUf minus EX. (TUfEmi)(int)someTUf therefore
        /// converts every state, but turns TUf.EX (99) into a value with no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TUfEmi UF { get; set; }
        public string CEP { get; set; }
        /// <summary>
        /// Item1058 has no explicit value, so it is the default 0 and is written as "1058". A new
        /// TEnderEmi already carries that text without assignment, unlike TEndereco.cPais.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TEnderEmiCPais cPais { get; set; }
        /// <summary>
        /// Brasil is the only member and the default, and is written as its own name, so xPais
        /// needs no assignment either.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TEnderEmiXPais xPais { get; set; }
        public string fone { get; set; }
    }
    /// <summary>
    /// The single member has no explicit value: it is 0 underneath with XML text "1058", so
    /// (TEnderEmiCPais)1058 would not produce it.
    /// </summary>
    public enum TEnderEmiCPais
    {
        [System.Xml.Serialization.XmlEnum("1058")]
        Item1058,
    }
    public enum TEnderEmiXPais
    {
        Brasil,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot("enviNFe", Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TEnviNFe
    {
        /// <summary>
        /// This is an attribute on the enviNFe root; a null value drops the attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        public string idLote { get; set; }
        /// <summary>
        /// Item0 is the only member and the default, written as "0", so a new TEnviNFe needs no
        /// assignment here.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TEnviNFeIndSinc indSinc { get; set; }
        /// <summary>
        /// Each TNFe in the array becomes a sibling NFe element directly under enviNFe, in array
        /// order, with no wrapper. The element name comes from this attribute, not from TNFe's own
        /// XmlRoot.
        /// </summary>
        [System.Xml.Serialization.XmlElement("NFe")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFe[] NFe { get; set; }
    }
    public enum TEnviNFeIndSinc
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0,
    }
    /// <summary>
    /// Values 1 to 4 equal their XML text, so (TFinNFe)1 writes "1". The default 0 has no member,
    /// so finNFe has to be assigned before the note is serialized.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TFinNFe
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TInutNFe
    {
        /// <summary>
        /// infInut carries the request data. Signature below sits beside it as a second child of
        /// the same element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TInutNFeInfInut infInut { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// The explicit namespace makes Signature come out in the XML signature namespace, even
        /// though TInutNFe itself belongs to a different namespace.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TInutNFeInfInut
    {
        /// <summary>
        /// ano, serie, nNFIni and nNFFin are all text. No numeric range, padding or ordering
        /// between nNFIni and nNFFin is enforced here, so "1" and "10" reach the XML exactly as
        /// written.
        /// </summary>
        public string ano { get; set; }
        public string CNPJ { get; set; }
        /// <summary>
        /// As in TConsStatServ, 0 is not a TCodUfIBGE member, so cUF has to be set before writing.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// Item55 and Item65 carry their own numbers, so (TMod)55 works, while the default 0 is no
        /// member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TMod mod { get; set; }
        public string serie { get; set; }
        public string nNFIni { get; set; }
        public string nNFFin { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TAmb tpAmb { get; set; }
        public string xJust { get; set; }
        /// <summary>
        /// INUTILIZAR is the only member and the default, written as its own name.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TInutNFeInfInutXServ xServ { get; set; }
        /// <summary>
        /// Id is written as an attribute of infInut rather than as a child element; null drops it.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public enum TInutNFeInfInutXServ
    {
        INUTILIZAR,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TIpi
    {
        /// <summary>
        /// CNPJProd, cSelo, qSelo and cEnq are strings, so a null one is omitted and a set one is
        /// written unchanged.
        /// </summary>
        public string CNPJProd { get; set; }
        public string cSelo { get; set; }
        public string qSelo { get; set; }
        public string cEnq { get; set; }
        /// <summary>
        /// The runtime type picks the element: a TIpiIPITrib is written as IPITrib and a TIpiIPINT
        /// as IPINT. Any other type makes serialization fail, and null writes neither element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("IPITrib", typeof(TIpiIPITrib))]
        [System.Xml.Serialization.XmlElement("IPINT", typeof(TIpiIPINT))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TIpiIPINT
    {
        /// <summary>
        /// CST is free text here, not an enum, so nothing limits which code is written inside
        /// IPINT.
        /// </summary>
        public string CST { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TIpiIPITrib
    {
        /// <summary>
        /// The IPITrib figures are all strings. Nothing here computes or compares vBC, pIPI and
        /// vIPI, so each has to be calculated and formatted before it is assigned.
        /// </summary>
        public string CST { get; set; }
        public string vBC { get; set; }
        public string pIPI { get; set; }
        public string vIPI { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TLocal
    {
        /// <summary>
        /// XmlSerializer does not write this as an element; it only names the element for Item.
        /// Setting Item to a CPF number without setting this to CPF writes it as CNPJ.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.ItemChoiceType4 ItemElementName { get; set; }
        /// <summary>
        /// Item must be a string, matching the typeof(string) on both element attributes.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// The address lines of TLocal follow the same rule as TEndereco: strings are written as
        /// given, and null ones are left out.
        /// </summary>
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        /// <summary>
        /// This field uses TUf, so EX (99) is allowed here, unlike TEnderEmi.UF.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TUf UF { get; set; }
    }
    /// <summary>
    /// Both members have explicit values equal to their text, so an int 65 casts to Item65. The
    /// default 0 is not a member and must be replaced before writing.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TMod
    {
        [System.Xml.Serialization.XmlEnum("55")]
        Item55 = 55,
        [System.Xml.Serialization.XmlEnum("65")]
        Item65 = 65,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot("NFe", Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFe
    {
        /// <summary>
        /// infNFe holds the content, and Signature follows it as a sibling inside NFe.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFe infNFe { get; set; }
        /// <summary>
        /// Like TInutNFe.Signature, this element is written in the XML signature namespace rather
        /// than the note's namespace.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFe
    {
        /// <summary>
        /// versao and Id are attributes on infNFe, not child elements; a null value drops the
        /// attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// ide, emit and dest are single child elements; a null one is omitted entirely.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIde ide { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeEmit emit { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDest dest { get; set; }
        /// <summary>
        /// retirada and entrega share TLocal; leaving either one null omits that element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TLocal retirada { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TLocal entrega { get; set; }
        /// <summary>
        /// Each TNFeInfNFeDet is written as its own det element directly inside infNFe, in array
        /// order, with no wrapper list element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("det")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDet[] det { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDest
    {
        /// <summary>
        /// When this is idEstrangeiro, the text in Item is written as an idEstrangeiro element.
        /// Only the recipient's choice offers that name.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.ItemChoiceType3 ItemElementName { get; set; }
        /// <summary>
        /// All three element attributes share typeof(string), so the runtime type cannot tell them
        /// apart. That is why ItemElementName is needed here, while TIpi.Item, whose candidates
        /// differ by type, needs none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlElement("idEstrangeiro", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        public string xNome { get; set; }
        /// <summary>
        /// enderDest uses TEndereco, so its UF may be EX and its cPais must be set, unlike the
        /// emitter's TEnderEmi.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TEndereco enderDest { get; set; }
        /// <summary>
        /// The members are 1, 2 and 9 with matching text. The default 0 and any gap such as 3 have
        /// no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDestIndIEDest indIEDest { get; set; }
        /// <summary>
        /// IE, ISUF, IM and email are plain strings; null ones are omitted.
        /// </summary>
        public string IE { get; set; }
        public string ISUF { get; set; }
        public string IM { get; set; }
        public string email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDestIndIEDest
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDet
    {
        /// <summary>
        /// nItem is text, so the running item number (for example "1", "2") is supplied by the
        /// caller. Nothing here numbers the det entries.
        /// </summary>
        public string nItem { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProd prod { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImposto imposto { get; set; }
        /// <summary>
        /// A null infAdProd leaves the element out rather than writing an empty one.
        /// </summary>
        public string infAdProd { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImposto
    {
        /// <summary>
        /// vTotTrib is a string written as given; nothing here sums it from the tax groups.
        /// </summary>
        public string vTotTrib { get; set; }
        /// <summary>
        /// The array starts with two slots, one per element type listed. Each entry's runtime type
        /// chooses its element: a TNFeInfNFeDetImpostoICMS is written as ICMS and a TIpi as IPI.
        /// Entries are written in array order, so putting the TIpi in slot 0 writes IPI first.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ICMS", typeof(TNFeInfNFeDetImpostoICMS))]
        [System.Xml.Serialization.XmlElement("IPI", typeof(TIpi))]
        public object[] Items { get; set; } = new object[2];
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMS
    {
        /// <summary>
        /// One ICMS holds at most one group, and the group's runtime type names the element. A
        /// TNFeInfNFeDetImpostoICMSICMSSN102 comes out as ICMSSN102 and a
        /// TNFeInfNFeDetImpostoICMSICMS00 as ICMS00. A type outside these fifteen makes
        /// serialization fail, and null writes no group.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ICMSSN101", typeof(TNFeInfNFeDetImpostoICMSICMSSN101))]
        [System.Xml.Serialization.XmlElement("ICMSSN102", typeof(TNFeInfNFeDetImpostoICMSICMSSN102))]
        [System.Xml.Serialization.XmlElement("ICMSSN201", typeof(TNFeInfNFeDetImpostoICMSICMSSN201))]
        [System.Xml.Serialization.XmlElement("ICMSSN202", typeof(TNFeInfNFeDetImpostoICMSICMSSN202))]
        [System.Xml.Serialization.XmlElement("ICMSSN500", typeof(TNFeInfNFeDetImpostoICMSICMSSN500))]
        [System.Xml.Serialization.XmlElement("ICMSSN900", typeof(TNFeInfNFeDetImpostoICMSICMSSN900))]
        [System.Xml.Serialization.XmlElement("ICMS00", typeof(TNFeInfNFeDetImpostoICMSICMS00))]
        [System.Xml.Serialization.XmlElement("ICMS10", typeof(TNFeInfNFeDetImpostoICMSICMS10))]
        [System.Xml.Serialization.XmlElement("ICMS20", typeof(TNFeInfNFeDetImpostoICMSICMS20))]
        [System.Xml.Serialization.XmlElement("ICMS30", typeof(TNFeInfNFeDetImpostoICMSICMS30))]
        [System.Xml.Serialization.XmlElement("ICMS40", typeof(TNFeInfNFeDetImpostoICMSICMS40))]
        [System.Xml.Serialization.XmlElement("ICMS51", typeof(TNFeInfNFeDetImpostoICMSICMS51))]
        [System.Xml.Serialization.XmlElement("ICMS60", typeof(TNFeInfNFeDetImpostoICMSICMS60))]
        [System.Xml.Serialization.XmlElement("ICMS70", typeof(TNFeInfNFeDetImpostoICMSICMS70))]
        [System.Xml.Serialization.XmlElement("ICMS90", typeof(TNFeInfNFeDetImpostoICMSICMS90))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS00
    {
        /// <summary>
        /// Torig has Item0 = 0, so the default is a member and orig writes "0" until assigned.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// The CST enum has one member with no explicit value, so it is 0 underneath and written as
        /// "00". A new object already holds the only CST this group allows. The CSOSN enums differ:
        /// their explicit values leave the default 0 without a member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS00CST CST { get; set; }
        /// <summary>
        /// The modBC members 0 to 3 are explicit and include 0, so the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS00ModBC modBC { get; set; }
        /// <summary>
        /// vBC, pICMS and vICMS are text, so nothing derives one from another here; each arrives
        /// already computed and formatted.
        /// </summary>
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS00CST
    {
        [System.Xml.Serialization.XmlEnum("00")]
        Item00,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS00ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS10
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS10CST CST { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS10ModBC modBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        /// <summary>
        /// modBCST runs from 0 to 5 with 0 defined, so the default writes "0". It is a different
        /// type from modBC even where the numbers overlap, so values between them need a cast.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS10ModBCST modBCST { get; set; }
        /// <summary>
        /// The ST strings pMVAST, pRedBCST, vBCST, pICMSST and vICMSST are written as given. Any
        /// relation among them must be worked out before they are set.
        /// </summary>
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
    }
    /// <summary>
    /// As with the ICMS00 CST, the single member is 0 underneath and is written as "10", so a new
    /// group already carries it.
    /// </summary>
    public enum TNFeInfNFeDetImpostoICMSICMS10CST
    {
        [System.Xml.Serialization.XmlEnum("10")]
        Item10,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS10ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS10ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS20
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS20CST CST { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS20ModBC modBC { get; set; }
        public string pRedBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        public string vICMSDeson { get; set; }
        /// <summary>
        /// motDesICMS members start at 1, so the default 0 of a new ICMS20 has no member and must
        /// be assigned before writing. For example, a cast of 9 gives Item9, written as "9".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS20MotDesICMS motDesICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS20CST
    {
        [System.Xml.Serialization.XmlEnum("20")]
        Item20,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS20ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    /// <summary>
    /// Values 1 to 12 equal their XML text, so an int code casts straight to its member.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS20MotDesICMS
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS30
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS30CST CST { get; set; }
        /// <summary>
        /// ICMS30 has no modBC, only this modBCST. Its 0 to 5 range includes 0, so the default
        /// writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS30ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
        public string vICMSDeson { get; set; }
        /// <summary>
        /// This follows the same rule as ICMS20.motDesICMS, but with its own enum type. A value
        /// from one group must be cast to reach the other; the numbers line up, 1 to 12 in both.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS30MotDesICMS motDesICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS30CST
    {
        [System.Xml.Serialization.XmlEnum("30")]
        Item30,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS30ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS30MotDesICMS
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS40
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// Item40 is the only member and the default, written as "40".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS40CST CST { get; set; }
        public string vICMSDeson { get; set; }
        /// <summary>
        /// The default 0 is not among members 1 to 12, so motDesICMS must be assigned even when
        /// vICMSDeson is left null.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS40MotDesICMS motDesICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS40CST
    {
        [System.Xml.Serialization.XmlEnum("40")]
        Item40,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS40MotDesICMS
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS51
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS51CST CST { get; set; }
        /// <summary>
        /// As in the other groups, the modBC default Item0 is a member and writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS51ModBC modBC { get; set; }
        public string pRedBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        /// <summary>
        /// vICMSOp, pDif, vICMSDif and vICMS are independent strings; nothing here derives any of
        /// them from the others.
        /// </summary>
        public string vICMSOp { get; set; }
        public string pDif { get; set; }
        public string vICMSDif { get; set; }
        public string vICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS51CST
    {
        [System.Xml.Serialization.XmlEnum("51")]
        Item51,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS51ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS60
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS60CST CST { get; set; }
        /// <summary>
        /// vBCSTRet and vICMSSTRet are the only figures in this group besides orig and CST. Both
        /// are strings and are omitted when null.
        /// </summary>
        public string vBCSTRet { get; set; }
        public string vICMSSTRet { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS60CST
    {
        [System.Xml.Serialization.XmlEnum("60")]
        Item60,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS70
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS70CST CST { get; set; }
        /// <summary>
        /// ICMS70 combines modBC and modBCST, each with its own enum type. Both have 0 as a member,
        /// so their defaults write "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS70ModBC modBC { get; set; }
        public string pRedBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS70ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
        public string vICMSDeson { get; set; }
        /// <summary>
        /// Members 1 to 12 again; the default 0 must be replaced before the group can be written.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS70MotDesICMS motDesICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS70CST
    {
        [System.Xml.Serialization.XmlEnum("70")]
        Item70,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS70ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS70ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS70MotDesICMS
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMS90
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS90CST CST { get; set; }
        /// <summary>
        /// The modBC default Item0 is valid and writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS90ModBC modBC { get; set; }
        public string vBC { get; set; }
        public string pRedBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS90ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
        public string vICMSDeson { get; set; }
        /// <summary>
        /// As in ICMS20, ICMS30, ICMS40 and ICMS70, the default 0 has no member, so motDesICMS must
        /// be assigned.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMS90MotDesICMS motDesICMS { get; set; }
    }
    public enum TNFeInfNFeDetImpostoICMSICMS90CST
    {
        [System.Xml.Serialization.XmlEnum("90")]
        Item90,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS90ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS90ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMS90MotDesICMS
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN101
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// Item101 has the explicit value 101, so a new object holds 0, which is no member. CSOSN
        /// must be assigned (CSOSN = Item101) before writing, unlike the CST enums of the ICMS
        /// groups.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN101CSOSN CSOSN { get; set; }
        /// <summary>
        /// pCredSN and vCredICMSSN are strings written as given; nothing here derives vCredICMSSN.
        /// </summary>
        public string pCredSN { get; set; }
        public string vCredICMSSN { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN101CSOSN
    {
        [System.Xml.Serialization.XmlEnum("101")]
        Item101 = 101,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN102
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// One class serves four codes, chosen by CSOSN: Item102, Item103, Item300 or Item400, each
        /// written as its own number. The default 0 is none of them.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN102CSOSN CSOSN { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN102CSOSN
    {
        [System.Xml.Serialization.XmlEnum("102")]
        Item102 = 102,
        [System.Xml.Serialization.XmlEnum("103")]
        Item103 = 103,
        [System.Xml.Serialization.XmlEnum("300")]
        Item300 = 300,
        [System.Xml.Serialization.XmlEnum("400")]
        Item400 = 400,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN201
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// As with SN101, the CSOSN value 201 is explicit, so the default 0 must be replaced.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN201CSOSN CSOSN { get; set; }
        /// <summary>
        /// modBCST runs 0 to 5, and its default Item0 writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN201ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
        /// <summary>
        /// SN201 carries both the ST figures and pCredSN/vCredICMSSN; SN202 below has the ST
        /// figures without them.
        /// </summary>
        public string pCredSN { get; set; }
        public string vCredICMSSN { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN201CSOSN
    {
        [System.Xml.Serialization.XmlEnum("201")]
        Item201 = 201,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN201ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN202
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// This covers Item202 and Item203, chosen by assignment; there is no default member
        /// because both values are explicit.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN202CSOSN CSOSN { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN202ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN202CSOSN
    {
        [System.Xml.Serialization.XmlEnum("202")]
        Item202 = 202,
        [System.Xml.Serialization.XmlEnum("203")]
        Item203 = 203,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN202ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN500
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// Item500 equals 500, so the default 0 has no member and CSOSN must be set.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN500CSOSN CSOSN { get; set; }
        /// <summary>
        /// vBCSTRet and vICMSSTRet are strings; null ones are left out.
        /// </summary>
        public string vBCSTRet { get; set; }
        public string vICMSSTRet { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN500CSOSN
    {
        [System.Xml.Serialization.XmlEnum("500")]
        Item500 = 500,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetImpostoICMSICMSSN900
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.Torig orig { get; set; }
        /// <summary>
        /// Item900 equals 900, so the same rule applies as for every CSOSN here: the default 0 is
        /// not writable.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN900CSOSN CSOSN { get; set; }
        /// <summary>
        /// SN900 carries modBC and modBCST, each with 0 as a member, so both defaults write "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN900ModBC modBC { get; set; }
        public string vBC { get; set; }
        public string pRedBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetImpostoICMSICMSSN900ModBCST modBCST { get; set; }
        public string pMVAST { get; set; }
        public string pRedBCST { get; set; }
        public string vBCST { get; set; }
        public string pICMSST { get; set; }
        public string vICMSST { get; set; }
        /// <summary>
        /// pCredSN and vCredICMSSN complete the set; SN900 is the only group here that holds every
        /// field of the other SN groups except the retained ST values.
        /// </summary>
        public string pCredSN { get; set; }
        public string vCredICMSSN { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN900CSOSN
    {
        [System.Xml.Serialization.XmlEnum("900")]
        Item900 = 900,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN900ModBC
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetImpostoICMSICMSSN900ModBCST
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetProd
    {
        /// <summary>
        /// cProd, cEAN and xProd are strings written as given. A null cEAN leaves the element out
        /// entirely rather than writing it empty.
        /// </summary>
        public string cProd { get; set; }
        public string cEAN { get; set; }
        public string xProd { get; set; }
        public string NCM { get; set; }
        /// <summary>
        /// CFOP is the TCfop enum, not text, so only the nine listed codes can be written. An int
        /// such as Produto.CFOP maps by cast, for example 5405 to Item5405.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TCfop CFOP { get; set; }
        public string uCom { get; set; }
        /// <summary>
        /// qCom, vUnCom and vProd are text, and nothing here computes or compares them. Decimals
        /// must be formatted before assignment, and the culture matters: 12.5m with two places
        /// gives "12,50" under pt-BR.
        /// </summary>
        public string qCom { get; set; }
        public string vUnCom { get; set; }
        public string vProd { get; set; }
        public string cEANTrib { get; set; }
        public string uTrib { get; set; }
        public string qTrib { get; set; }
        public string vUnTrib { get; set; }
        /// <summary>
        /// vFrete, vSeg, vDesc and vOutro are strings; null ones are omitted.
        /// </summary>
        public string vFrete { get; set; }
        public string vSeg { get; set; }
        public string vDesc { get; set; }
        public string vOutro { get; set; }
        /// <summary>
        /// Item0 and Item1 equal their text, so an int 0 or 1 casts straight across. The default
        /// writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdIndTot indTot { get; set; }
        /// <summary>
        /// Each DI entry is a sibling DI element inside prod with no wrapper; a null or empty array
        /// writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("DI")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDI[] DI { get; set; }
        /// <summary>
        /// detExport entries are written the same way, each as its own detExport element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("detExport")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDetExport[] detExport { get; set; }
        /// <summary>
        /// xPed, nItemPed and nFCI are strings, so they can be left null to omit them.
        /// </summary>
        public string xPed { get; set; }
        public string nItemPed { get; set; }
        public string nFCI { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetProdDetExport
    {
        public string nDraw { get; set; }
        /// <summary>
        /// exportInd is a single optional child; null leaves it out.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDetExportExportInd exportInd { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetProdDetExportExportInd
    {
        /// <summary>
        /// nRE, chNFe and qExport are strings written as given.
        /// </summary>
        public string nRE { get; set; }
        public string chNFe { get; set; }
        public string qExport { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetProdDI
    {
        /// <summary>
        /// nDI, dDI, xLocDesemb and dDesemb are text, so no date or number format is applied here;
        /// the caller's text is written verbatim.
        /// </summary>
        public string nDI { get; set; }
        public string dDI { get; set; }
        public string xLocDesemb { get; set; }
        /// <summary>
        /// UFDesemb uses TUfEmi, so EX is not available. The default 0 has no member and must be
        /// set.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TUfEmi UFDesemb { get; set; }
        public string dDesemb { get; set; }
        /// <summary>
        /// The members run 1 to 12; the default 0 has no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDITpViaTransp tpViaTransp { get; set; }
        /// <summary>
        /// The members run 1 to 3; the default 0 has no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDITpIntermedio tpIntermedio { get; set; }
        /// <summary>
        /// Each adi entry is a sibling adi element inside DI.
        /// </summary>
        [System.Xml.Serialization.XmlElement("adi")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeDetProdDIAdi[] adi { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeDetProdDIAdi
    {
        /// <summary>
        /// nAdicao, nSeqAdic and cFabricante are strings; nothing here numbers additions.
        /// </summary>
        public string nAdicao { get; set; }
        public string nSeqAdic { get; set; }
        public string cFabricante { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetProdDITpIntermedio
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetProdDITpViaTransp
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
        [System.Xml.Serialization.XmlEnum("10")]
        Item10 = 10,
        [System.Xml.Serialization.XmlEnum("11")]
        Item11 = 11,
        [System.Xml.Serialization.XmlEnum("12")]
        Item12 = 12,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeDetProdIndTot
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeEmit
    {
        /// <summary>
        /// This choice defaults to CNPJ (0); set it to CPF when Item holds a CPF number.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.ItemChoiceType2 ItemElementName { get; set; }
        /// <summary>
        /// Item is a string whose element name comes from ItemElementName.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// xNome and xFant are written as given; null ones are omitted.
        /// </summary>
        public string xNome { get; set; }
        public string xFant { get; set; }
        /// <summary>
        /// Because enderEmit is a TEnderEmi, its cPais and xPais already write their only values
        /// without assignment.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TEnderEmi enderEmit { get; set; }
        /// <summary>
        /// IE, IEST, IM and CNAE are plain strings; null ones are omitted.
        /// </summary>
        public string IE { get; set; }
        public string IEST { get; set; }
        public string IM { get; set; }
        public string CNAE { get; set; }
        /// <summary>
        /// The members are 1 to 3 with matching text; the default 0 has no member.
        /// RegimeTributario.SimplesNacional (1) casts to Item1.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeEmitCRT CRT { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeEmitCRT
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public partial class TNFeInfNFeIde
    {
        /// <summary>
        /// The ide cUF is a TCodUfIBGE and must be set, since 0 is not a member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// cNF, natOp, serie and nNF are strings, so any padding must be applied by the caller.
        /// </summary>
        public string cNF { get; set; }
        public string natOp { get; set; }
        /// <summary>
        /// indPag includes 0, so a new ide writes "0" here.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeIndPag indPag { get; set; }
        /// <summary>
        /// The default 0 has no TMod member; mod must be Item55 or Item65 before writing.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TMod mod { get; set; }
        public string serie { get; set; }
        public string nNF { get; set; }
        /// <summary>
        /// dhEmi and dhSaiEnt are text, so no date formatting happens here; the caller's string is
        /// written verbatim.
        /// </summary>
        public string dhEmi { get; set; }
        public string dhSaiEnt { get; set; }
        /// <summary>
        /// tpNF is 0 or 1, and the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeTpNF tpNF { get; set; }
        /// <summary>
        /// The members are 1 to 3; the default 0 has no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeIdDest idDest { get; set; }
        public string cMunFG { get; set; }
        /// <summary>
        /// tpImp runs 0 to 5, and the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeTpImp tpImp { get; set; }
        /// <summary>
        /// tpEmis defines 1 to 7 and 9, so 8 and the default 0 have no member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeTpEmis tpEmis { get; set; }
        /// <summary>
        /// cDV is text; nothing here computes it.
        /// </summary>
        public string cDV { get; set; }
        /// <summary>
        /// Like every TAmb here, a new ide writes "1" until Item2 is assigned.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TAmb tpAmb { get; set; }
        /// <summary>
        /// finNFe uses TFinNFe, whose default 0 must be replaced.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TFinNFe finNFe { get; set; }
        /// <summary>
        /// indFinal is 0 or 1, and the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeIndFinal indFinal { get; set; }
        /// <summary>
        /// indPres defines 0 to 5 and 9, so 6 to 8 have no member; the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TNFeInfNFeIdeIndPres indPres { get; set; }
        /// <summary>
        /// procEmi runs 0 to 3, and the default writes "0".
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TProcEmi procEmi { get; set; }
        public string verProc { get; set; }
        /// <summary>
        /// dhCont and xJust are strings; left null, they are omitted.
        /// </summary>
        public string dhCont { get; set; }
        public string xJust { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeIdDest
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeIndFinal
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeIndPag
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeIndPres
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeTpEmis
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("9")]
        Item9 = 9,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeTpImp
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TNFeInfNFeIdeTpNF
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
    }
    /// <summary>
    /// Values 0 to 8 each equal their text, and the default Item0 is a member.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum Torig
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
        [System.Xml.Serialization.XmlEnum("4")]
        Item4 = 4,
        [System.Xml.Serialization.XmlEnum("5")]
        Item5 = 5,
        [System.Xml.Serialization.XmlEnum("6")]
        Item6 = 6,
        [System.Xml.Serialization.XmlEnum("7")]
        Item7 = 7,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8 = 8,
    }
    /// <summary>
    /// The only member has the explicit value 1058, so the default 0 is no member, unlike
    /// TEnderEmiCPais.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum Tpais
    {
        [System.Xml.Serialization.XmlEnum("1058")]
        Item1058 = 1058,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TProcEmi
    {
        [System.Xml.Serialization.XmlEnum("0")]
        Item0 = 0,
        [System.Xml.Serialization.XmlEnum("1")]
        Item1 = 1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2 = 2,
        [System.Xml.Serialization.XmlEnum("3")]
        Item3 = 3,
    }
    /// <summary>
    /// The numbers follow TCodUfIBGE (SP = 35, as Item35 there), but the XML text is the letters.
    /// EX = 99 exists only in this enum.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TUf
    {
        [System.Xml.Serialization.XmlEnum("RO")]
        RO = 11,
        [System.Xml.Serialization.XmlEnum("AC")]
        AC = 12,
        [System.Xml.Serialization.XmlEnum("AM")]
        AM = 13,
        [System.Xml.Serialization.XmlEnum("RR")]
        RR = 14,
        [System.Xml.Serialization.XmlEnum("PA")]
        PA = 15,
        [System.Xml.Serialization.XmlEnum("AP")]
        AP = 16,
        [System.Xml.Serialization.XmlEnum("TO")]
        TO = 17,
        [System.Xml.Serialization.XmlEnum("MA")]
        MA = 21,
        [System.Xml.Serialization.XmlEnum("PI")]
        PI = 22,
        [System.Xml.Serialization.XmlEnum("CE")]
        CE = 23,
        [System.Xml.Serialization.XmlEnum("RN")]
        RN = 24,
        [System.Xml.Serialization.XmlEnum("PB")]
        PB = 25,
        [System.Xml.Serialization.XmlEnum("PE")]
        PE = 26,
        [System.Xml.Serialization.XmlEnum("AL")]
        AL = 27,
        [System.Xml.Serialization.XmlEnum("SE")]
        SE = 28,
        [System.Xml.Serialization.XmlEnum("BA")]
        BA = 29,
        [System.Xml.Serialization.XmlEnum("MG")]
        MG = 31,
        [System.Xml.Serialization.XmlEnum("ES")]
        ES = 32,
        [System.Xml.Serialization.XmlEnum("RJ")]
        RJ = 33,
        [System.Xml.Serialization.XmlEnum("SP")]
        SP = 35,
        [System.Xml.Serialization.XmlEnum("PR")]
        PR = 41,
        [System.Xml.Serialization.XmlEnum("SC")]
        SC = 42,
        [System.Xml.Serialization.XmlEnum("RS")]
        RS = 43,
        [System.Xml.Serialization.XmlEnum("MS")]
        MS = 50,
        [System.Xml.Serialization.XmlEnum("MT")]
        MT = 51,
        [System.Xml.Serialization.XmlEnum("GO")]
        GO = 52,
        [System.Xml.Serialization.XmlEnum("DF")]
        DF = 53,
        [System.Xml.Serialization.XmlEnum("EX")]
        EX = 99,
    }
    /// <summary>
    /// These are the same number-to-letters pairs as TUf without EX, so 99 cast to TUfEmi has no
    /// member.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    public enum TUfEmi
    {
        [System.Xml.Serialization.XmlEnum("RO")]
        RO = 11,
        [System.Xml.Serialization.XmlEnum("AC")]
        AC = 12,
        [System.Xml.Serialization.XmlEnum("AM")]
        AM = 13,
        [System.Xml.Serialization.XmlEnum("RR")]
        RR = 14,
        [System.Xml.Serialization.XmlEnum("PA")]
        PA = 15,
        [System.Xml.Serialization.XmlEnum("AP")]
        AP = 16,
        [System.Xml.Serialization.XmlEnum("TO")]
        TO = 17,
        [System.Xml.Serialization.XmlEnum("MA")]
        MA = 21,
        [System.Xml.Serialization.XmlEnum("PI")]
        PI = 22,
        [System.Xml.Serialization.XmlEnum("CE")]
        CE = 23,
        [System.Xml.Serialization.XmlEnum("RN")]
        RN = 24,
        [System.Xml.Serialization.XmlEnum("PB")]
        PB = 25,
        [System.Xml.Serialization.XmlEnum("PE")]
        PE = 26,
        [System.Xml.Serialization.XmlEnum("AL")]
        AL = 27,
        [System.Xml.Serialization.XmlEnum("SE")]
        SE = 28,
        [System.Xml.Serialization.XmlEnum("BA")]
        BA = 29,
        [System.Xml.Serialization.XmlEnum("MG")]
        MG = 31,
        [System.Xml.Serialization.XmlEnum("ES")]
        ES = 32,
        [System.Xml.Serialization.XmlEnum("RJ")]
        RJ = 33,
        [System.Xml.Serialization.XmlEnum("SP")]
        SP = 35,
        [System.Xml.Serialization.XmlEnum("PR")]
        PR = 41,
        [System.Xml.Serialization.XmlEnum("SC")]
        SC = 42,
        [System.Xml.Serialization.XmlEnum("RS")]
        RS = 43,
        [System.Xml.Serialization.XmlEnum("MS")]
        MS = 50,
        [System.Xml.Serialization.XmlEnum("MT")]
        MT = 51,
        [System.Xml.Serialization.XmlEnum("GO")]
        GO = 52,
        [System.Xml.Serialization.XmlEnum("DF")]
        DF = 53,
    }
    /// <summary>
    /// The only member is 0 underneath and is written as "310".
    /// </summary>
    public enum TVerConsSitNFe
    {
        [System.Xml.Serialization.XmlEnum("310")]
        Item310,
    }
}
