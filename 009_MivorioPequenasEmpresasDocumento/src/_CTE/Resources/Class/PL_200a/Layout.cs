// Layout classes and enums of the CT-e 2.00 layout (PL_CTe_200a: cte_v2.00, consSitCte, consStatServCte,
// consReciCte, inutCte, eventoCTe, evCancCTe, evCCeCTe, cteModalRodoviario and their answers), with the
// members the code uses, in the layout's order. Enums whose codes are zero-padded ("01") carry the
// code as their value, so that the code's look-up by (int)value finds them.
using System.Xml;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a
{
    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Signature content is kept untyped: each child element of the xmldsig Signature is read
        /// into this array and written back as it stands, so a signature built elsewhere as XML
        /// passes through serialization without being remapped.
        /// </summary>
        [XmlAnyElement] public XmlElement[] Any { get; set; }
        /// <summary>
        /// Attributes found on the Signature element itself land here; a null array writes none.
        /// </summary>
        [XmlAnyAttribute] public XmlAttribute[] AnyAttr { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("CTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TCTe
    {
        /// <summary>
        /// infCte carries the whole document body and Signature comes after it, because
        /// XmlSerializer writes elements in the order the properties are declared; reordering these
        /// two would break the layout order.
        /// </summary>
        public TCTeInfCte infCte { get; set; }
        /// <summary>
        /// The namespace on this XmlElement places Signature in the xmldsig namespace, not the cte
        /// one, even though the element sits inside CTe.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")] public SignatureType Signature { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCte
    {
        /// <summary>
        /// Reference-typed blocks such as compl, exped, receb or dest are left out of the XML when
        /// null, so an optional group is skipped simply by not assigning it.
        /// </summary>
        public TCTeInfCteIde ide { get; set; }
        public TCTeInfCteCompl compl { get; set; }
        public TCTeInfCteEmit emit { get; set; }
        public TCTeInfCteRem rem { get; set; }
        public TCTeInfCteExped exped { get; set; }
        public TCTeInfCteReceb receb { get; set; }
        public TCTeInfCteDest dest { get; set; }
        public TCTeInfCteVPrest vPrest { get; set; }
        public TCTeInfCteImp imp { get; set; }
        /// <summary>
        /// One of infCTeNorm, infCteComp or infCteAnu is written, and the serializer picks the
        /// element name from the runtime type of Item: a TCTeInfCteInfCteAnu instance becomes
        /// infCteAnu. An object of any other type makes serialization fail.
        /// </summary>
        [XmlElement("infCTeNorm", typeof(TCTeInfCteInfCTeNorm))][XmlElement("infCteComp", typeof(TCTeInfCteInfCteComp))][XmlElement("infCteAnu", typeof(TCTeInfCteInfCteAnu))] public object Item { get; set; }
        /// <summary>
        /// Each array entry becomes its own autXML element, in array order, with no wrapper
        /// element; a null array writes none.
        /// </summary>
        [XmlElement("autXML")] public TCTeInfCteAutXML[] autXML { get; set; }
        /// <summary>
        /// versao and Id go out as attributes of infCte and are omitted when null.
        /// </summary>
        [XmlAttribute] public string versao { get; set; }
        [XmlAttribute(DataType = "ID")] public string Id { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteIde
    {
        /// <summary>
        /// Enum-typed fields are value types with no null state; left unset, each holds its first
        /// member, so an unassigned cUF is Item11 and reads back as "11".
        /// </summary>
        public TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// cCT, serie, nCT and cDV are plain strings written verbatim, so any padding or digit
        /// count the layout needs must already be in the text the caller sets.
        /// </summary>
        public string cCT { get; set; }
        public string CFOP { get; set; }
        public string natOp { get; set; }
        /// <summary>
        /// forPag defaults to Item0, whose XML text is "0".
        /// </summary>
        public TCTeInfCteIdeForPag forPag { get; set; }
        /// <summary>
        /// TModCT has the single member Item57, so the default value of mod already serializes as
        /// "57".
        /// </summary>
        public TModCT mod { get; set; }
        public string serie { get; set; }
        public string nCT { get; set; }
        /// <summary>
        /// dhEmi is a string, not a DateTime, so the date-time text, offset included, is written
        /// exactly as the caller formatted it.
        /// </summary>
        public string dhEmi { get; set; }
        public TCTeInfCteIdeTpImp tpImp { get; set; }
        public string cDV { get; set; }
        /// <summary>
        /// TAmb has no explicit values, so tpAmb defaults to Item1 ("1"), and (int)TAmb.Item1 is 0,
        /// not 1.
        /// </summary>
        public TAmb tpAmb { get; set; }
        public TFinCTe tpCTe { get; set; }
        public TProcEmi procEmi { get; set; }
        public string verProc { get; set; }
        public string cMunEnv { get; set; }
        public string xMunEnv { get; set; }
        public TUf UFEnv { get; set; }
        /// <summary>
        /// TModTransp starts at 1, so default(TModTransp) is 0, which matches no member;
        /// XmlSerializer rejects an undefined enum value, so modal must be assigned before the CT-e
        /// is serialized.
        /// </summary>
        public TModTransp modal { get; set; }
        public TCTeInfCteIdeTpServ tpServ { get; set; }
        public string cMunIni { get; set; }
        public string xMunIni { get; set; }
        public TUf UFIni { get; set; }
        public string cMunFim { get; set; }
        public string xMunFim { get; set; }
        public TUf UFFim { get; set; }
        /// <summary>
        /// retira defaults to Item0, written as "0".
        /// </summary>
        public TCTeInfCteIdeRetira retira { get; set; }
        /// <summary>
        /// toma03 and toma4 are told apart by the runtime type of Item: a TCTeInfCteIdeToma03
        /// instance writes toma03 with just a code, while TCTeInfCteIdeToma4 writes toma4 with
        /// identification and address.
        /// </summary>
        [XmlElement("toma03", typeof(TCTeInfCteIdeToma03))][XmlElement("toma4", typeof(TCTeInfCteIdeToma4))] public object Item { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteIdeToma03
    {
        /// <summary>
        /// toma here takes the codes 0 to 3 and defaults to Item0 ("0").
        /// </summary>
        public TCTeInfCteIdeToma03Toma toma { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteIdeToma4
    {
        /// <summary>
        /// TCTeInfCteIdeToma4Toma has only Item4, so the default value already writes "4".
        /// </summary>
        public TCTeInfCteIdeToma4Toma toma { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        public string fone { get; set; }
        /// <summary>
        /// enderToma uses TEndereco, whose UF is a TUf and so also admits EX.
        /// </summary>
        public TEndereco enderToma { get; set; }
        public string email { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TEndereco
    {
        /// <summary>
        /// TEndereco serves the taker, sender, dispatcher, receiver and recipient addresses; unlike
        /// TEndeEmi it has cPais and xPais and no fone, and its UF allows EX.
        /// </summary>
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string CEP { get; set; }
        /// <summary>
        /// UF defaults to AC, the first TUf member, when not set.
        /// </summary>
        public TUf UF { get; set; }
        public string cPais { get; set; }
        public string xPais { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TEndeEmi
    {
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string CEP { get; set; }
        /// <summary>
        /// TUF_sem_EX has no EX, so an emitter address cannot take that value; both UF enums list
        /// the same states in the same order, so an int cast between them keeps the state for each
        /// member except EX.
        /// </summary>
        public TUF_sem_EX UF { get; set; }
        public string fone { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteCompl
    {
        public string xCaracAd { get; set; }
        public string xCaracSer { get; set; }
        public string xEmi { get; set; }
        /// <summary>
        /// fluxo and Entrega are optional groups, omitted from compl when left null.
        /// </summary>
        public TCTeInfCteComplFluxo fluxo { get; set; }
        public TCTeInfCteComplEntrega Entrega { get; set; }
        public string origCalc { get; set; }
        public string destCalc { get; set; }
        public string xObs { get; set; }
        /// <summary>
        /// Each ObsCont entry is written as its own ObsCont element, with xCampo as an attribute
        /// and xTexto as a child; ObsFisco follows the same shape under its own name.
        /// </summary>
        [XmlElement("ObsCont")] public TCTeInfCteComplObsCont[] ObsCont { get; set; }
        [XmlElement("ObsFisco")] public TCTeInfCteComplObsFisco[] ObsFisco { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplFluxo
    {
        public string xOrig { get; set; }
        /// <summary>
        /// pass entries are written as repeated pass elements between xOrig and xDest, keeping
        /// array order.
        /// </summary>
        [XmlElement("pass")] public TCTeInfCteComplFluxoPass[] pass { get; set; }
        public string xDest { get; set; }
        public string xRota { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplFluxoPass
    {
        public string xPass { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntrega
    {
        /// <summary>
        /// Entrega holds two independent choices: Item picks the date group (semData, comData or
        /// noPeriodo) and Item1 picks the time group (semHora, comHora or noInter), each by the
        /// runtime type of the object assigned.
        /// </summary>
        [XmlElement("semData", typeof(TCTeInfCteComplEntregaSemData))][XmlElement("comData", typeof(TCTeInfCteComplEntregaComData))][XmlElement("noPeriodo", typeof(TCTeInfCteComplEntregaNoPeriodo))] public object Item { get; set; }
        /// <summary>
        /// If Item1 is left null, no time group is written at all.
        /// </summary>
        [XmlElement("semHora", typeof(TCTeInfCteComplEntregaSemHora))][XmlElement("comHora", typeof(TCTeInfCteComplEntregaComHora))][XmlElement("noInter", typeof(TCTeInfCteComplEntregaNoInter))] public object Item1 { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaSemData
    {
        /// <summary>
        /// Its single member writes "0", so an empty semData already carries its code.
        /// </summary>
        public TCTeInfCteComplEntregaSemDataTpPer tpPer { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaComData
    {
        /// <summary>
        /// tpPer takes "1" to "3" and defaults to Item1; dProg is free text written as given.
        /// </summary>
        public TCTeInfCteComplEntregaComDataTpPer tpPer { get; set; }
        public string dProg { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaNoPeriodo
    {
        /// <summary>
        /// The single member writes "4".
        /// </summary>
        public TCTeInfCteComplEntregaNoPeriodoTpPer tpPer { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaSemHora
    {
        /// <summary>
        /// The single member writes "0".
        /// </summary>
        public TCTeInfCteComplEntregaSemHoraTpHor tpHor { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaComHora
    {
        /// <summary>
        /// tpHor takes "1" to "3" and defaults to Item1; hProg is free text.
        /// </summary>
        public TCTeInfCteComplEntregaComHoraTpHor tpHor { get; set; }
        public string hProg { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplEntregaNoInter
    {
        /// <summary>
        /// noInter takes the fixed code "4" plus the interval's hIni and hFim as strings.
        /// </summary>
        public TCTeInfCteComplEntregaNoInterTpHor tpHor { get; set; }
        public string hIni { get; set; }
        public string hFim { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplObsCont
    {
        public string xTexto { get; set; }
        /// <summary>
        /// xCampo is written as an attribute of the ObsCont element, while xTexto is its child
        /// element.
        /// </summary>
        [XmlAttribute] public string xCampo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteComplObsFisco
    {
        public string xTexto { get; set; }
        /// <summary>
        /// Same shape as ObsCont; only the element name, taken from the ObsFisco property, differs.
        /// </summary>
        [XmlAttribute] public string xCampo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteEmit
    {
        /// <summary>
        /// The emitter's CNPJ is a plain element, with no CNPJ/CPF choice as used for the other
        /// parties.
        /// </summary>
        public string CNPJ { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        public TEndeEmi enderEmit { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteRem
    {
        /// <summary>
        /// Item holds the document number and ItemElementName names the element it is written
        /// under, so Item with ItemElementName = ItemChoiceType1.CPF is written as a CPF element.
        /// ItemElementName defaults to CNPJ (value 0), so a CPF left with the default goes out
        /// under CNPJ.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        /// <summary>
        /// XmlIgnore keeps the choice identifier itself out of the XML; it only steers the element
        /// name of Item.
        /// </summary>
        [XmlIgnore] public ItemChoiceType1 ItemElementName { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        public string fone { get; set; }
        public TEndereco enderReme { get; set; }
        public string email { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteExped
    {
        /// <summary>
        /// Same CNPJ/CPF choice as in rem, steered by ItemChoiceType2, whose default is also CNPJ.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType2 ItemElementName { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string fone { get; set; }
        public TEndereco enderExped { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteReceb
    {
        /// <summary>
        /// Same CNPJ/CPF choice, steered by ItemChoiceType3.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType3 ItemElementName { get; set; }
        public string IE { get; set; }
        public string fone { get; set; }
        public TEndereco enderReceb { get; set; }
        public string email { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteDest
    {
        /// <summary>
        /// Same CNPJ/CPF choice, steered by ItemChoiceType4.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType4 ItemElementName { get; set; }
        public string IE { get; set; }
        public string xNome { get; set; }
        public string ISUF { get; set; }
        public TEndereco enderDest { get; set; }
        public string email { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteVPrest
    {
        /// <summary>
        /// Monetary values are strings, written verbatim, so the caller supplies the formatted
        /// text, for example "150.00".
        /// </summary>
        public string vTPrest { get; set; }
        public string vRec { get; set; }
        /// <summary>
        /// Each component becomes its own Comp element with xNome and vComp, in array order.
        /// </summary>
        [XmlElement("Comp")] public TCTeInfCteVPrestComp[] Comp { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteVPrestComp
    {
        public string xNome { get; set; }
        public string vComp { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteImp
    {
        /// <summary>
        /// ICMS is a TImp, whose single Item decides which tax group is written.
        /// </summary>
        public TImp ICMS { get; set; }
        public string vTotTrib { get; set; }
        public string infAdFisco { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImp
    {
        /// <summary>
        /// Seven element names map to seven distinct classes, so the runtime type of Item alone
        /// picks the group: a TImpICMS20 instance is written as ICMS20, a TImpICMSSN as ICMSSN.
        /// </summary>
        [XmlElement("ICMS00", typeof(TImpICMS00))][XmlElement("ICMS20", typeof(TImpICMS20))][XmlElement("ICMS45", typeof(TImpICMS45))][XmlElement("ICMS60", typeof(TImpICMS60))][XmlElement("ICMS90", typeof(TImpICMS90))][XmlElement("ICMSOutraUF", typeof(TImpICMSOutraUF))][XmlElement("ICMSSN", typeof(TImpICMSSN))] public object Item { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMS00
    {
        /// <summary>
        /// The single member writes "00", so the default already carries the right CST.
        /// </summary>
        public TImpICMS00CST CST { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMS20
    {
        /// <summary>
        /// The single member writes "20".
        /// </summary>
        public TImpICMS20CST CST { get; set; }
        public string pRedBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMS45
    {
        /// <summary>
        /// CST here takes "40", "41" or "51"; the numeric values are 0, 1 and 2, not the codes, and
        /// the default is Item40.
        /// </summary>
        public TImpICMS45CST CST { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMS60
    {
        /// <summary>
        /// The single member writes "60".
        /// </summary>
        public TImpICMS60CST CST { get; set; }
        public string vBCSTRet { get; set; }
        public string vICMSSTRet { get; set; }
        public string pICMSSTRet { get; set; }
        public string vCred { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMS90
    {
        /// <summary>
        /// The single member writes "90".
        /// </summary>
        public TImpICMS90CST CST { get; set; }
        public string pRedBC { get; set; }
        public string vBC { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
        public string vCred { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMSOutraUF
    {
        /// <summary>
        /// ICMSOutraUF also carries CST "90", but through a separate enum type, and its element
        /// name differs from ICMS90.
        /// </summary>
        public TImpICMSOutraUFCST CST { get; set; }
        public string pRedBCOutraUF { get; set; }
        public string vBCOutraUF { get; set; }
        public string pICMSOutraUF { get; set; }
        public string vICMSOutraUF { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TImpICMSSN
    {
        /// <summary>
        /// indSN's single member writes "1".
        /// </summary>
        public TImpICMSSNIndSN indSN { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNorm
    {
        public TCTeInfCteInfCTeNormInfCarga infCarga { get; set; }
        public TCTeInfCteInfCTeNormInfDoc infDoc { get; set; }
        /// <summary>
        /// XmlArrayItem makes docAnt a wrapper element with one emiDocAnt child per entry, whereas
        /// seg, peri and veicNovos, marked XmlElement, are written as repeated elements with no
        /// wrapper.
        /// </summary>
        [XmlArrayItem("emiDocAnt", IsNullable = false)] public TCTeInfCteInfCTeNormEmiDocAnt[] docAnt { get; set; }
        /// <summary>
        /// Each entry becomes a seg element directly under infCTeNorm.
        /// </summary>
        [XmlElement("seg")] public TCTeInfCteInfCTeNormSeg[] seg { get; set; }
        /// <summary>
        /// infModal is null-omitted like the other blocks; its content is untyped.
        /// </summary>
        public TCTeInfCteInfCTeNormInfModal infModal { get; set; }
        [XmlElement("peri")] public TCTeInfCteInfCTeNormPeri[] peri { get; set; }
        [XmlElement("veicNovos")] public TCTeInfCteInfCTeNormVeicNovos[] veicNovos { get; set; }
        public TCTeInfCteInfCTeNormCobr cobr { get; set; }
        public TCTeInfCteInfCTeNormInfCteSub infCteSub { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCarga
    {
        public string vCarga { get; set; }
        public string proPred { get; set; }
        public string xOutCat { get; set; }
        [XmlElement("infQ")] public TCTeInfCteInfCTeNormInfCargaInfQ[] infQ { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCargaInfQ
    {
        /// <summary>
        /// cUnid's members carry their codes as values, so (int)Item03 is 3 and it is written as
        /// "03".
        /// </summary>
        public TCTeInfCteInfCTeNormInfCargaInfQCUnid cUnid { get; set; }
        public string tpMed { get; set; }
        public string qCarga { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfDoc
    {
        /// <summary>
        /// Entries of Items may mix infNF, infNFe and infOutros; each entry's element name comes
        /// from its runtime type, and array order is kept in the output.
        /// </summary>
        [XmlElement("infNF", typeof(TCTeInfCteInfCTeNormInfDocInfNF))][XmlElement("infNFe", typeof(TCTeInfCteInfCTeNormInfDocInfNFe))][XmlElement("infOutros", typeof(TCTeInfCteInfCTeNormInfDocInfOutros))] public object[] Items { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfDocInfNF
    {
        public string nRoma { get; set; }
        public string nPed { get; set; }
        /// <summary>
        /// TModNF has only 1 and 4, so default(TModNF) is 0, no member; mod must be set on every
        /// infNF that is serialized.
        /// </summary>
        public TModNF mod { get; set; }
        public string serie { get; set; }
        public string nDoc { get; set; }
        public string dEmi { get; set; }
        public string vBC { get; set; }
        public string vICMS { get; set; }
        public string vBCST { get; set; }
        public string vST { get; set; }
        public string vProd { get; set; }
        public string vNF { get; set; }
        public string nCFOP { get; set; }
        public string nPeso { get; set; }
        public string PIN { get; set; }
        public string dPrev { get; set; }
        /// <summary>
        /// Items mixes infUnidTransp and infUnidCarga entries, each named by its runtime type.
        /// </summary>
        [XmlElement("infUnidTransp", typeof(TUnidadeTransp))][XmlElement("infUnidCarga", typeof(TUnidCarga))] public object[] Items { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfDocInfNFe
    {
        public string chave { get; set; }
        public string PIN { get; set; }
        public string dPrev { get; set; }
        /// <summary>
        /// Same mix of transport and cargo units as under infNF.
        /// </summary>
        [XmlElement("infUnidTransp", typeof(TUnidadeTransp))][XmlElement("infUnidCarga", typeof(TUnidCarga))] public object[] Items { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfDocInfOutros
    {
        /// <summary>
        /// tpDoc's values equal their codes (0, 10, 99); the default, Item00, writes "00".
        /// </summary>
        public TCTeInfCteInfCTeNormInfDocInfOutrosTpDoc tpDoc { get; set; }
        public string descOutros { get; set; }
        public string nDoc { get; set; }
        public string dEmi { get; set; }
        public string vDocFisc { get; set; }
        public string dPrev { get; set; }
        /// <summary>
        /// Same mix of transport and cargo units as under infNF.
        /// </summary>
        [XmlElement("infUnidTransp", typeof(TUnidadeTransp))][XmlElement("infUnidCarga", typeof(TUnidCarga))] public object[] Items { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TUnidadeTransp
    {
        /// <summary>
        /// tpUnidTransp writes "1" to "7"; its numeric values run from 0, so (int)Item1 is 0.
        /// </summary>
        public TtipoUnidTransp tpUnidTransp { get; set; }
        public string idUnidTransp { get; set; }
        /// <summary>
        /// Each seal becomes a lacUnidTransp element with its nLacre.
        /// </summary>
        [XmlElement("lacUnidTransp")] public TUnidadeTranspLacUnidTransp[] lacUnidTransp { get; set; }
        /// <summary>
        /// Cargo units can be nested inside a transport unit, besides appearing directly in a
        /// document's Items.
        /// </summary>
        [XmlElement("infUnidCarga")] public TUnidCarga[] infUnidCarga { get; set; }
        /// <summary>
        /// qtdRat is a string written verbatim.
        /// </summary>
        public string qtdRat { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TUnidadeTranspLacUnidTransp
    {
        public string nLacre { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TUnidCarga
    {
        /// <summary>
        /// tpUnidCarga writes "1" to "4", numeric values starting at 0.
        /// </summary>
        public TtipoUnidCarga tpUnidCarga { get; set; }
        public string idUnidCarga { get; set; }
        [XmlElement("lacUnidCarga")] public TUnidCargaLacUnidCarga[] lacUnidCarga { get; set; }
        public string qtdRat { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TUnidCargaLacUnidCarga
    {
        public string nLacre { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormEmiDocAnt
    {
        /// <summary>
        /// Same CNPJ/CPF choice, steered by ItemChoiceType5.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType5 ItemElementName { get; set; }
        public string IE { get; set; }
        /// <summary>
        /// UF here is typed by the shared UnidadeFederativa enum rather than TUf, so its XML text
        /// follows that enum's own member names or XmlEnum attributes.
        /// </summary>
        public UnidadeFederativa UF { get; set; }
        public string xNome { get; set; }
        /// <summary>
        /// Each idDocAnt entry is a repeated element holding its own mix of paper and electronic
        /// references.
        /// </summary>
        [XmlElement("idDocAnt")] public TCTeInfCteInfCTeNormEmiDocAntIdDocAnt[] idDocAnt { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormEmiDocAntIdDocAnt
    {
        /// <summary>
        /// Entries mix idDocAntPap and idDocAntEle, each named by its runtime type.
        /// </summary>
        [XmlElement("idDocAntPap", typeof(TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntPap))][XmlElement("idDocAntEle", typeof(TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntEle))] public object[] Items { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntPap
    {
        /// <summary>
        /// TDocAssoc's values equal the codes 7 to 13, so default(TDocAssoc) is 0, no member; tpDoc
        /// must be set on each paper reference.
        /// </summary>
        public TDocAssoc tpDoc { get; set; }
        public string serie { get; set; }
        public string subser { get; set; }
        public string nDoc { get; set; }
        public string dEmi { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntEle
    {
        /// <summary>
        /// chave is the referenced document's access key, kept as text.
        /// </summary>
        public string chave { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormSeg
    {
        /// <summary>
        /// respSeg writes "0" to "5" and defaults to Item0.
        /// </summary>
        public TCTeInfCteInfCTeNormSegRespSeg respSeg { get; set; }
        public string xSeg { get; set; }
        public string nApol { get; set; }
        public string nAver { get; set; }
        public string vCarga { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfModal
    {
        /// <summary>
        /// Any takes one element of any name and writes it verbatim inside infModal, so a modal
        /// block can be built separately, for example from the rodo class, and placed here as an
        /// XmlElement; versaoModal becomes an attribute.
        /// </summary>
        [XmlAnyElement] public XmlElement Any { get; set; }
        [XmlAttribute] public string versaoModal { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormPeri
    {
        /// <summary>
        /// Dangerous-goods data is all strings, written verbatim.
        /// </summary>
        public string nONU { get; set; }
        public string xNomeAE { get; set; }
        public string xClaRisco { get; set; }
        public string grEmb { get; set; }
        public string qTotProd { get; set; }
        public string qVolTipo { get; set; }
        public string pontoFulgor { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormVeicNovos
    {
        /// <summary>
        /// New-vehicle data is all strings, written verbatim.
        /// </summary>
        public string chassi { get; set; }
        public string cCor { get; set; }
        public string xCor { get; set; }
        public string cMod { get; set; }
        public string vUnit { get; set; }
        public string vFrete { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormCobr
    {
        /// <summary>
        /// fat starts out as a new instance, so each serialized cobr writes a fat element, empty
        /// when its strings are null; assign null to leave fat out.
        /// </summary>
        public TCTeInfCteInfCTeNormCobrFat fat { get; set; } = new TCTeInfCteInfCTeNormCobrFat();
        /// <summary>
        /// Each installment becomes a dup element, in array order.
        /// </summary>
        [XmlElement("dup")] public TCTeInfCteInfCTeNormCobrDup[] dup { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormCobrFat
    {
        /// <summary>
        /// Invoice values are strings written verbatim.
        /// </summary>
        public string nFat { get; set; }
        public string vOrig { get; set; }
        public string vDesc { get; set; }
        public string vLiq { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormCobrDup
    {
        /// <summary>
        /// Installment number, due date and value are strings written verbatim.
        /// </summary>
        public string nDup { get; set; }
        public string dVenc { get; set; }
        public string vDup { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCteSub
    {
        /// <summary>
        /// chCte is a string key; Item picks tomaICMS or tomaNaoICMS by runtime type.
        /// </summary>
        public string chCte { get; set; }
        [XmlElement("tomaICMS", typeof(TCTeInfCteInfCTeNormInfCteSubTomaICMS))][XmlElement("tomaNaoICMS", typeof(TCTeInfCteInfCTeNormInfCteSubTomaNaoICMS))] public object Item { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCteSubTomaICMS
    {
        /// <summary>
        /// Item is an object because refNFe and refCte are both strings and refNF is a class; two
        /// string choices share a type, so ItemElementName is what tells refNFe from refCte, and
        /// for refNF Item must be a TCTeInfCteInfCTeNormInfCteSubTomaICMSRefNF.
        /// </summary>
        [XmlElement("refNFe", typeof(string))][XmlElement("refNF", typeof(TCTeInfCteInfCTeNormInfCteSubTomaICMSRefNF))][XmlElement("refCte", typeof(string))][XmlChoiceIdentifier("ItemElementName")] public object Item { get; set; }
        /// <summary>
        /// The default is refCte (the first member), so a string Item left with the default is
        /// written as refCte.
        /// </summary>
        [XmlIgnore] public ItemChoiceType7 ItemElementName { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCteSubTomaICMSRefNF
    {
        /// <summary>
        /// Same CNPJ/CPF choice, steered by ItemChoiceType6.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType6 ItemElementName { get; set; }
        /// <summary>
        /// serie, subserie, nro, valor and dEmi are strings written verbatim.
        /// </summary>
        public string serie { get; set; }
        public string subserie { get; set; }
        public string nro { get; set; }
        public string valor { get; set; }
        public string dEmi { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCTeNormInfCteSubTomaNaoICMS
    {
        /// <summary>
        /// refCteAnu is the key of the annulment CT-e, kept as text.
        /// </summary>
        public string refCteAnu { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCteComp
    {
        /// <summary>
        /// infCteComp carries only the key of the complemented CT-e.
        /// </summary>
        public string chave { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteInfCteAnu
    {
        /// <summary>
        /// infCteAnu carries the annulled CT-e's key and its date as strings.
        /// </summary>
        public string chCte { get; set; }
        public string dEmi { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TCTeInfCteAutXML
    {
        /// <summary>
        /// Same CNPJ/CPF choice, steered by ItemChoiceType8.
        /// </summary>
        [XmlElement("CNPJ", typeof(string))][XmlElement("CPF", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType8 ItemElementName { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("rodo", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class rodo
    {
        /// <summary>
        /// rodo has its own XmlRoot in the cte namespace, so it can be serialized as a standalone
        /// element.
        /// </summary>
        public string RNTRC { get; set; }
        public string dPrev { get; set; }
        /// <summary>
        /// lota writes "0" or "1" and defaults to Item0.
        /// </summary>
        public rodoLota lota { get; set; }
        public string CIOT { get; set; }
        /// <summary>
        /// occ, valePed and veic entries are written as repeated elements directly under rodo, in
        /// array order.
        /// </summary>
        [XmlElement("occ")] public rodoOcc[] occ { get; set; }
        [XmlElement("valePed")] public rodoValePed[] valePed { get; set; }
        [XmlElement("veic")] public rodoVeic[] veic { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class rodoOcc
    {
        public string serie { get; set; }
        public string nOcc { get; set; }
        public string dEmi { get; set; }
        /// <summary>
        /// emiOcc starts as a new instance, so each serialized occ writes an emiOcc element, which
        /// carries UF AC unless UF is set.
        /// </summary>
        public rodoOccEmiOcc emiOcc { get; set; } = new rodoOccEmiOcc();
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class rodoOccEmiOcc
    {
        public string CNPJ { get; set; }
        public string cInt { get; set; }
        public string IE { get; set; }
        /// <summary>
        /// UF defaults to AC.
        /// </summary>
        public TUf UF { get; set; }
        public string fone { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class rodoValePed
    {
        /// <summary>
        /// Toll-voucher fields are strings written verbatim.
        /// </summary>
        public string CNPJForn { get; set; }
        public string nCompra { get; set; }
        public string CNPJPg { get; set; }
        public string vValePed { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class rodoVeic
    {
        public string cInt { get; set; }
        public string RENAVAM { get; set; }
        public string placa { get; set; }
        public string tara { get; set; }
        public string capKG { get; set; }
        public string capM3 { get; set; }
        /// <summary>
        /// rodoVeicTpProp has no XmlEnum, so the member names "P" and "T" are written as they
        /// stand; the default is P.
        /// </summary>
        public rodoVeicTpProp tpProp { get; set; }
        /// <summary>
        /// tpVeic writes "0" or "1" and defaults to Item0.
        /// </summary>
        public rodoVeicTpVeic tpVeic { get; set; }
        /// <summary>
        /// tpRod's values equal their codes, so (int)Item02 is 2 and it is written as "02".
        /// </summary>
        public rodoVeicTpRod tpRod { get; set; }
        /// <summary>
        /// tpCar's values equal their codes, written "00" to "05".
        /// </summary>
        public rodoVeicTpCar tpCar { get; set; }
        public TUf UF { get; set; }
        /// <summary>
        /// prop starts as a new instance, so each serialized veic writes a prop element; with
        /// nothing set it still holds UF AC and tpProp Item0, since those are value types. Assign
        /// null to leave prop out.
        /// </summary>
        public rodoVeicProp prop { get; set; } = new rodoVeicProp();
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class rodoVeicProp
    {
        /// <summary>
        /// The XmlElement attributes list CPF before CNPJ while ItemChoiceType9 lists CNPJ first;
        /// the choice matches by name, so the order does not matter, and the default is CNPJ.
        /// </summary>
        [XmlElement("CPF", typeof(string))][XmlElement("CNPJ", typeof(string))] [XmlChoiceIdentifier("ItemElementName")] public string Item { get; set; }
        [XmlIgnore] public ItemChoiceType9 ItemElementName { get; set; }
        public string RNTRC { get; set; }
        public string xNome { get; set; }
        public string IE { get; set; }
        public TUf UF { get; set; }
        public rodoVeicPropTpProp tpProp { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("enviCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TEnviCTe
    {
        /// <summary>
        /// idLote is a plain string; each TCTe in the array is written as a CTe element, in order.
        /// </summary>
        public string idLote { get; set; }
        [XmlElement("CTe")] public TCTe[] CTe { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retEnviCte", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetEnviCTe
    {
        /// <summary>
        /// Answer class: on deserialization, elements of the answer that are not declared here are
        /// skipped by XmlSerializer instead of failing.
        /// </summary>
        public TAmb tpAmb { get; set; }
        public string cUF { get; set; }
        public string verAplic { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        /// <summary>
        /// infRec stays null when the answer has no infRec element.
        /// </summary>
        public TRetEnviCTeInfRec infRec { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TRetEnviCTeInfRec
    {
        /// <summary>
        /// nRec is kept as a string, so leading zeros in the answer survive.
        /// </summary>
        public string nRec { get; set; }
        public string dhRecbto { get; set; }
        public string tMed { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("consReciCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TConsReciCTe
    {
        public TAmb tpAmb { get; set; }
        /// <summary>
        /// nRec is written as given; it is plain text, not a number.
        /// </summary>
        public string nRec { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retConsReciCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetConsReciCTe
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string nRec { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        public string cUF { get; set; }
        /// <summary>
        /// protCTe stays null when the answer carries no protocols; otherwise there is one entry
        /// per protCTe element, in document order.
        /// </summary>
        [XmlElement("protCTe")] public TProtCTe[] protCTe { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TProtCTe
    {
        public TProtCTeInfProt infProt { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TProtCTeInfProt
    {
        /// <summary>
        /// cStat and the other protocol fields are kept as text, so status comparisons must be made
        /// against strings, not numbers.
        /// </summary>
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string chCTe { get; set; }
        public string dhRecbto { get; set; }
        public string nProt { get; set; }
        public string digVal { get; set; }
        public string cStat { get; set; }
        public string xMotivo { get; set; }
        /// <summary>
        /// Id here is a plain attribute string, without the ID data type used on infCte.
        /// </summary>
        [XmlAttribute] public string Id { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("consSitCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TConsSitCTe
    {
        public TAmb tpAmb { get; set; }
        /// <summary>
        /// xServ starts as "CONSULTAR" and is written with each query unless replaced.
        /// </summary>
        [XmlElement("xServ")] public string xServ { get; set; } = "CONSULTAR";
        public string chCTe { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retConsSitCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetConsSitCTe
    {
        /// <summary>
        /// Only cStat and xMotivo are read from the answer; any other element is skipped.
        /// </summary>
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("consStatServCte", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TConsStatServ
    {
        public TAmb tpAmb { get; set; }
        /// <summary>
        /// xServ starts as "STATUS" and is written with each request unless replaced.
        /// </summary>
        [XmlElement("xServ")] public string xServ { get; set; } = "STATUS";
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retConsStatServCte", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetConsStatServ
    {
        /// <summary>
        /// Only cStat and xMotivo are read from the answer.
        /// </summary>
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("inutCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TInutCTe
    {
        public TInutCTeInfInut infInut { get; set; }
        /// <summary>
        /// Signature goes to the xmldsig namespace and is omitted while null.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")] public SignatureType Signature { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    /// <summary>infInut is also serialized on its own, to be signed (CTE.GetInutilizacao), under its own name.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("infInut", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TInutCTeInfInut
    {
        public TAmb tpAmb { get; set; }
        /// <summary>
        /// Unlike the query classes, xServ has no initial value here, so it is left out of the XML
        /// until the caller sets it.
        /// </summary>
        public string xServ { get; set; }
        /// <summary>
        /// TCodUfIBGE's numeric values are positions, not codes: (int)Item35 is 19. Take the code
        /// from the XmlEnum text or the member name, not from an int cast.
        /// </summary>
        public TCodUfIBGE cUF { get; set; }
        /// <summary>
        /// ano is a short, written as a plain number with no padding: 5 becomes "5" and 15 becomes
        /// "15".
        /// </summary>
        public short ano { get; set; }
        public string CNPJ { get; set; }
        /// <summary>
        /// mod's only member writes "57".
        /// </summary>
        public TModCT mod { get; set; }
        public string serie { get; set; }
        /// <summary>
        /// nCTIni and nCTFin are strings written verbatim, so the range's numbers go out exactly as
        /// given.
        /// </summary>
        public string nCTIni { get; set; }
        public string nCTFin { get; set; }
        public string xJust { get; set; }
        /// <summary>
        /// Id is written as the infInut attribute with the ID data type.
        /// </summary>
        [XmlAttribute(DataType = "ID")] public string Id { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retInutCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetInutCTe
    {
        /// <summary>
        /// infInut stays null if the answer lacks it; only its cStat and xMotivo are read.
        /// </summary>
        public TRetInutCTeInfInut infInut { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TRetInutCTeInfInut
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("eventoCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TEvento
    {
        public TEventoInfEvento infEvento { get; set; }
        /// <summary>
        /// Signature goes to the xmldsig namespace and is omitted while null.
        /// </summary>
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")] public SignatureType Signature { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TEventoInfEvento
    {
        /// <summary>
        /// TCOrgaoIBGE lists the same 27 codes as TCodUfIBGE in the same positions, plus Item90 at
        /// position 27, so an int cast from TCodUfIBGE keeps the same code.
        /// </summary>
        public TCOrgaoIBGE cOrgao { get; set; }
        public TAmb tpAmb { get; set; }
        public string CNPJ { get; set; }
        public string chCTe { get; set; }
        public string dhEvento { get; set; }
        /// <summary>
        /// tpEvento and nSeqEvento are strings written verbatim, so any zero padding must already
        /// be in the text.
        /// </summary>
        public string tpEvento { get; set; }
        public string nSeqEvento { get; set; }
        public TEventoInfEventoDetEvento detEvento { get; set; }
        [XmlAttribute(DataType = "ID")] public string Id { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TEventoInfEventoDetEvento
    {
        /// <summary>
        /// Any takes the event body as an XmlElement written verbatim; evCancCTe and evCCeCTe carry
        /// their own XmlRoot, so each can be serialized alone and placed here. versaoEvento becomes
        /// an attribute.
        /// </summary>
        [XmlAnyElement] public XmlElement Any { get; set; }
        [XmlAttribute] public string versaoEvento { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("retEventoCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class TRetEvento
    {
        /// <summary>
        /// Only infEvento's cStat and xMotivo are read from the answer.
        /// </summary>
        public TRetEventoInfEvento infEvento { get; set; }
        [XmlAttribute] public string versao { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class TRetEventoInfEvento
    {
        public string cStat { get; set; }
        public string xMotivo { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("evCancCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class evCancCTe
    {
        /// <summary>
        /// descEvento has one member, so the default already writes "Cancelamento".
        /// </summary>
        public evCancCTeDescEvento descEvento { get; set; }
        /// <summary>
        /// nProt and xJust are written verbatim.
        /// </summary>
        public string nProt { get; set; }
        public string xJust { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    [XmlRoot("evCCeCTe", Namespace = "http://www.portalfiscal.inf.br/cte", IsNullable = false)]
    public partial class evCCeCTe
    {
        /// <summary>
        /// descEvento has one member, so the default already writes "Carta de Correcao".
        /// </summary>
        public evCCeCTeDescEvento descEvento { get; set; }
        /// <summary>
        /// Each correction becomes its own infCorrecao element, in array order.
        /// </summary>
        [XmlElement("infCorrecao")] public evCCeCTeInfCorrecao[] infCorrecao { get; set; }
        /// <summary>
        /// xCondUso has one member whose XmlEnum text is the full conditions-of-use wording, so
        /// that text is written without being set.
        /// </summary>
        public evCCeCTeXCondUso xCondUso { get; set; }
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public partial class evCCeCTeInfCorrecao
    {
        /// <summary>
        /// Group, field and new value are strings written verbatim.
        /// </summary>
        public string grupoAlterado { get; set; }
        public string campoAlterado { get; set; }
        public string valorAlterado { get; set; }
    }
    /// <summary>
    /// TAmb has no explicit values: Item1 is 0 and Item2 is 1, while the XML carries "1" and "2".
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TAmb
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }
    /// <summary>
    /// 27 members numbered 0 to 26 by position; the XmlEnum text, not the number, is the state
    /// code.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCodUfIBGE
    {
        [XmlEnum("11")] Item11,
        [XmlEnum("12")] Item12,
        [XmlEnum("13")] Item13,
        [XmlEnum("14")] Item14,
        [XmlEnum("15")] Item15,
        [XmlEnum("16")] Item16,
        [XmlEnum("17")] Item17,
        [XmlEnum("21")] Item21,
        [XmlEnum("22")] Item22,
        [XmlEnum("23")] Item23,
        [XmlEnum("24")] Item24,
        [XmlEnum("25")] Item25,
        [XmlEnum("26")] Item26,
        [XmlEnum("27")] Item27,
        [XmlEnum("28")] Item28,
        [XmlEnum("29")] Item29,
        [XmlEnum("31")] Item31,
        [XmlEnum("32")] Item32,
        [XmlEnum("33")] Item33,
        [XmlEnum("35")] Item35,
        [XmlEnum("41")] Item41,
        [XmlEnum("42")] Item42,
        [XmlEnum("43")] Item43,
        [XmlEnum("50")] Item50,
        [XmlEnum("51")] Item51,
        [XmlEnum("52")] Item52,
        [XmlEnum("53")] Item53,
    }
    /// <summary>
    /// Same ordering as TCodUfIBGE for its first 27 members, with Item90 added last, at 27.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCOrgaoIBGE
    {
        [XmlEnum("11")] Item11,
        [XmlEnum("12")] Item12,
        [XmlEnum("13")] Item13,
        [XmlEnum("14")] Item14,
        [XmlEnum("15")] Item15,
        [XmlEnum("16")] Item16,
        [XmlEnum("17")] Item17,
        [XmlEnum("21")] Item21,
        [XmlEnum("22")] Item22,
        [XmlEnum("23")] Item23,
        [XmlEnum("24")] Item24,
        [XmlEnum("25")] Item25,
        [XmlEnum("26")] Item26,
        [XmlEnum("27")] Item27,
        [XmlEnum("28")] Item28,
        [XmlEnum("29")] Item29,
        [XmlEnum("31")] Item31,
        [XmlEnum("32")] Item32,
        [XmlEnum("33")] Item33,
        [XmlEnum("35")] Item35,
        [XmlEnum("41")] Item41,
        [XmlEnum("42")] Item42,
        [XmlEnum("43")] Item43,
        [XmlEnum("50")] Item50,
        [XmlEnum("51")] Item51,
        [XmlEnum("52")] Item52,
        [XmlEnum("53")] Item53,
        [XmlEnum("90")] Item90,
    }
    /// <summary>
    /// TUf has no XmlEnum, so the member names are the XML text; numbering runs from AC = 0 to EX =
    /// 27.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TUf
    {
        AC,
        AL,
        AM,
        AP,
        BA,
        CE,
        DF,
        ES,
        GO,
        MA,
        MG,
        MS,
        MT,
        PA,
        PB,
        PE,
        PI,
        PR,
        RJ,
        RN,
        RO,
        RR,
        RS,
        SC,
        SE,
        SP,
        TO,
        EX,
    }
    /// <summary>
    /// The same 27 states as TUf, in the same order, without EX.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TUF_sem_EX
    {
        AC,
        AL,
        AM,
        AP,
        BA,
        CE,
        DF,
        ES,
        GO,
        MA,
        MG,
        MS,
        MT,
        PA,
        PB,
        PE,
        PI,
        PR,
        RJ,
        RN,
        RO,
        RR,
        RS,
        SC,
        SE,
        SP,
        TO,
    }
    /// <summary>
    /// The single member means the default already writes "57".
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TModCT
    {
        [XmlEnum("57")] Item57,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeForPag
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeTpImp
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TFinCTe
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TProcEmi
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
    }
    /// <summary>
    /// Values equal the codes, so (int)Item04 is 4; there is no member for 0, the default value.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TModTransp
    {
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
        [XmlEnum("06")] Item06 = 6,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeTpServ
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
        [XmlEnum("4")] Item4,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeRetira
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeToma03Toma
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteIdeToma4Toma
    {
        [XmlEnum("4")] Item4,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaSemDataTpPer
    {
        [XmlEnum("0")] Item0,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaComDataTpPer
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaNoPeriodoTpPer
    {
        [XmlEnum("4")] Item4,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaSemHoraTpHor
    {
        [XmlEnum("0")] Item0,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaComHoraTpHor
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteComplEntregaNoInterTpHor
    {
        [XmlEnum("4")] Item4,
    }
    /// <summary>
    /// Choice identifiers are matched by member name against the element names of Item, so renaming
    /// a member here breaks the mapping; the default, CNPJ, is value 0.
    /// </summary>
    public enum ItemChoiceType1
    {
        CNPJ,
        CPF,
    }
    public enum ItemChoiceType2
    {
        CNPJ,
        CPF,
    }
    public enum ItemChoiceType3
    {
        CNPJ,
        CPF,
    }
    public enum ItemChoiceType4
    {
        CNPJ,
        CPF,
    }
    public enum ItemChoiceType5
    {
        CNPJ,
        CPF,
    }
    public enum ItemChoiceType6
    {
        CNPJ,
        CPF,
    }
    /// <summary>
    /// Member names must equal refCte, refNF and refNFe exactly; refCte, being first, is the
    /// default.
    /// </summary>
    public enum ItemChoiceType7
    {
        refCte,
        refNF,
        refNFe,
    }
    public enum ItemChoiceType8
    {
        CNPJ,
        CPF,
    }
    /// <summary>
    /// Listed CNPJ first, unlike the attribute order on rodoVeicProp.Item; only the names matter.
    /// </summary>
    public enum ItemChoiceType9
    {
        CNPJ,
        CPF,
    }
    /// <summary>
    /// Each CST enum holds only the codes its group allows, so the group class alone fixes which
    /// CST can be written.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMS00CST
    {
        [XmlEnum("00")] Item00,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMS20CST
    {
        [XmlEnum("20")] Item20,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMS45CST
    {
        [XmlEnum("40")] Item40,
        [XmlEnum("41")] Item41,
        [XmlEnum("51")] Item51,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMS60CST
    {
        [XmlEnum("60")] Item60,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMS90CST
    {
        [XmlEnum("90")] Item90,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMSOutraUFCST
    {
        [XmlEnum("90")] Item90,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TImpICMSSNIndSN
    {
        [XmlEnum("1")] Item1,
    }
    /// <summary>
    /// Values equal the codes 0 to 5, written zero-padded as "00" to "05".
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteInfCTeNormInfCargaInfQCUnid
    {
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
    }
    /// <summary>
    /// Only 1 and 4 are members, so 0 is not a valid value.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TModNF
    {
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("04")] Item04 = 4,
    }
    /// <summary>
    /// Values equal the codes 0, 10 and 99.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteInfCTeNormInfDocInfOutrosTpDoc
    {
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("10")] Item10 = 10,
        [XmlEnum("99")] Item99 = 99,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TtipoUnidTransp
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
        [XmlEnum("4")] Item4,
        [XmlEnum("5")] Item5,
        [XmlEnum("6")] Item6,
        [XmlEnum("7")] Item7,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TtipoUnidCarga
    {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
        [XmlEnum("4")] Item4,
    }
    /// <summary>
    /// Values equal the codes 7 to 13; 0, the default, is not a member.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TDocAssoc
    {
        [XmlEnum("07")] Item07 = 7,
        [XmlEnum("08")] Item08 = 8,
        [XmlEnum("09")] Item09 = 9,
        [XmlEnum("10")] Item10 = 10,
        [XmlEnum("11")] Item11 = 11,
        [XmlEnum("12")] Item12 = 12,
        [XmlEnum("13")] Item13 = 13,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum TCTeInfCteInfCTeNormSegRespSeg
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
        [XmlEnum("3")] Item3,
        [XmlEnum("4")] Item4,
        [XmlEnum("5")] Item5,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoLota
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
    }
    /// <summary>
    /// Written as the member names P and T.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoVeicTpProp
    {
        P,
        T,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoVeicTpVeic
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
    }
    /// <summary>
    /// Values equal the codes 0 to 6, written zero-padded.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoVeicTpRod
    {
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
        [XmlEnum("06")] Item06 = 6,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoVeicTpCar
    {
        [XmlEnum("00")] Item00 = 0,
        [XmlEnum("01")] Item01 = 1,
        [XmlEnum("02")] Item02 = 2,
        [XmlEnum("03")] Item03 = 3,
        [XmlEnum("04")] Item04 = 4,
        [XmlEnum("05")] Item05 = 5,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum rodoVeicPropTpProp
    {
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }
    /// <summary>
    /// The XmlEnum text is the fixed description written for a cancellation.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum evCancCTeDescEvento
    {
        [XmlEnum("Cancelamento")] Cancelamento,
    }
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum evCCeCTeDescEvento
    {
        [XmlEnum("Carta de Correcao")] CartadeCorrecao,
    }
    /// <summary>
    /// A single member whose XmlEnum text is the fixed conditions-of-use wording required in each
    /// evCCeCTe.
    /// </summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/cte")]
    public enum evCCeCTeXCondUso
    {
        [XmlEnum("A Carta de Correcao e disciplinada pelo Art. 58-B do CONVENIO/SINIEF 06/89: Fica permitida a utilizacao de carta de correcao, para regularizacao de erro ocorrido na emissao de documentos fiscais relativos a prestacao de servico de transporte, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da prestacao;II - a correcao de dados cadastrais que implique mudanca do emitente, tomador, remetente ou do destinatario;III - a data de emissao ou de saida.")] ACartadeCorrecaoedisciplinadapeloArt58BdoCONVENIOSINIEF0689FicapermitidaautilizacaodecartadecorrecaopararegularizacaodeerroocorridonaemissaodedocumentosfiscaisrelativosaprestacaodeservicodetransportedesdequeoerronaoestejarelacionadocomIasvariaveisquedeterminamovalordoimpostotaiscomobasedecalculoaliquotadiferencadeprecoquantidadevalordaprestacaoIIacorrecaodedadoscadastraisqueimpliquemudancadoemitentetomadorremetenteoudodestinatarioIIIadatadeemissaooudesaida,
    }
}
