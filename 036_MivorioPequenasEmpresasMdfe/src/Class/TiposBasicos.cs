// Layout classes of the MDF-e 3.00 schemas (namespace http://www.portalfiscal.inf.br/mdfe) that Mdfe
// builds, sends and reads, with the members the code and its documents use.
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.Class
{
    /// <summary>Tipo ambiente: 1 produção, 2 homologação.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TAmb
    {
        /// <summary>
        /// Any text other than the listed values makes deserialization fail. Assigning a number
        /// outside the enum makes serialization fail.
        /// </summary>
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }

    /// <summary>Código IBGE da UF.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TCodUfIBGE
    {
        /// <summary>
        /// Member names are the codes with an Item prefix; for example, Item35 reads and writes
        /// "35". A code missing from this list, such as "34", cannot be deserialized.
        /// </summary>
        [XmlEnum("11")] Item11, [XmlEnum("12")] Item12, [XmlEnum("13")] Item13, [XmlEnum("14")] Item14,
        [XmlEnum("15")] Item15, [XmlEnum("16")] Item16, [XmlEnum("17")] Item17, [XmlEnum("21")] Item21,
        [XmlEnum("22")] Item22, [XmlEnum("23")] Item23, [XmlEnum("24")] Item24, [XmlEnum("25")] Item25,
        [XmlEnum("26")] Item26, [XmlEnum("27")] Item27, [XmlEnum("28")] Item28, [XmlEnum("29")] Item29,
        [XmlEnum("31")] Item31, [XmlEnum("32")] Item32, [XmlEnum("33")] Item33, [XmlEnum("35")] Item35,
        [XmlEnum("41")] Item41, [XmlEnum("42")] Item42, [XmlEnum("43")] Item43, [XmlEnum("50")] Item50,
        [XmlEnum("51")] Item51, [XmlEnum("52")] Item52, [XmlEnum("53")] Item53,
    }

    /// <summary>Código IBGE da UF ou EX (exterior).</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TCodUfIBGE_EX
    {
        [XmlEnum("11")] Item11, [XmlEnum("12")] Item12, [XmlEnum("13")] Item13, [XmlEnum("14")] Item14,
        [XmlEnum("15")] Item15, [XmlEnum("16")] Item16, [XmlEnum("17")] Item17, [XmlEnum("21")] Item21,
        [XmlEnum("22")] Item22, [XmlEnum("23")] Item23, [XmlEnum("24")] Item24, [XmlEnum("25")] Item25,
        [XmlEnum("26")] Item26, [XmlEnum("27")] Item27, [XmlEnum("28")] Item28, [XmlEnum("29")] Item29,
        [XmlEnum("31")] Item31, [XmlEnum("32")] Item32, [XmlEnum("33")] Item33, [XmlEnum("35")] Item35,
        [XmlEnum("41")] Item41, [XmlEnum("42")] Item42, [XmlEnum("43")] Item43, [XmlEnum("50")] Item50,
        /// <summary>
        /// EX has no XmlEnum, so it is written and read as the text EX itself.
        /// </summary>
        [XmlEnum("51")] Item51, [XmlEnum("52")] Item52, [XmlEnum("53")] Item53, EX,
    }

    /// <summary>Código do órgão que recebe o evento: a UF, 90 (SUFRAMA) ou 91 (Ambiente Nacional).</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public enum TCOrgaoIBGE
    {
        [XmlEnum("11")] Item11, [XmlEnum("12")] Item12, [XmlEnum("13")] Item13, [XmlEnum("14")] Item14,
        [XmlEnum("15")] Item15, [XmlEnum("16")] Item16, [XmlEnum("17")] Item17, [XmlEnum("21")] Item21,
        [XmlEnum("22")] Item22, [XmlEnum("23")] Item23, [XmlEnum("24")] Item24, [XmlEnum("25")] Item25,
        [XmlEnum("26")] Item26, [XmlEnum("27")] Item27, [XmlEnum("28")] Item28, [XmlEnum("29")] Item29,
        [XmlEnum("31")] Item31, [XmlEnum("32")] Item32, [XmlEnum("33")] Item33, [XmlEnum("35")] Item35,
        [XmlEnum("41")] Item41, [XmlEnum("42")] Item42, [XmlEnum("43")] Item43, [XmlEnum("50")] Item50,
        /// <summary>
        /// These are the same codes as TCodUfIBGE plus 90 and 91. The two enums are separate types,
        /// so a value has to be converted between them and cannot simply be assigned.
        /// </summary>
        [XmlEnum("51")] Item51, [XmlEnum("52")] Item52, [XmlEnum("53")] Item53, [XmlEnum("90")] Item90,
        [XmlEnum("91")] Item91,
    }

    /// <summary>Escolha entre CNPJ e CPF de um elemento Item.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe", IncludeInSchema = false)]
    public enum ItemChoiceType6
    {
        /// <summary>
        /// XmlSerializer matches these member names to the element names on the choice property, so
        /// they must stay spelled CNPJ and CPF. IncludeInSchema = false keeps this enum out of any
        /// generated schema.
        /// </summary>
        CNPJ,
        CPF,
    }

    /// <summary>Protocolo de autorização do MDF-e.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TProtMDFe
    {
        /// <summary>
        /// Used as protMDFe in retMDFe, retConsReciMDFe and mdfeProc.
        /// </summary>
        public TProtMDFeInfProt infProt { get; set; }

        [XmlAttribute]
        public string versao { get; set; }
    }

    [XmlType(AnonymousType = true, Namespace = "http://www.portalfiscal.inf.br/mdfe")]
    public class TProtMDFeInfProt
    {
        public TAmb tpAmb { get; set; }
        public string verAplic { get; set; }
        public string chMDFe { get; set; }
        public string dhRecbto { get; set; }
        public string nProt { get; set; }
        public string digVal { get; set; }
        /// <summary>
        /// This cStat is the status of this one manifest's protocol, separate from the cStat of the
        /// response that contains it.
        /// </summary>
        public string cStat { get; set; }
        public string xMotivo { get; set; }

        /// <summary>
        /// Declared as xs:ID, like Id on infMDFe.
        /// </summary>
        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }
}
