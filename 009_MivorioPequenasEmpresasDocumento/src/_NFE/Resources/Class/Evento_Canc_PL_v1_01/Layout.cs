// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01
{
    /// <summary>
    /// Member names double as element names: when TEventoInfEvento.ItemElementName is CPF, the
    /// string in Item is written inside a CPF element. CNPJ is 0 and so is the default.
    /// </summary>
    public enum ItemChoiceType
    {
        CNPJ,
        CPF,
    }
    /// <summary>
    /// No member has an explicit value, so Item1 is 0 and Item2 is 1 underneath, while
    /// XmlSerializer writes "1" and "2". A new event's tpAmb therefore already writes "1", and
    /// casting the integer 2 gives a value with no member.
    /// </summary>
    public enum TAmb
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2,
    }
    public partial class TCOrgaoIBGE
    {
    }
    public partial class TEnvEvento
    {
        public string idLote { get; set; }
        /// <summary>
        /// This is an attribute of the envelope, not a child element. A null value drops the
        /// attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// Each array entry is written as a sibling evento element directly under the envelope, in
        /// array order, with no wrapper element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("evento")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TEvento[] evento { get; set; }
    }
    public partial class TEvento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TEventoInfEvento infEvento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
    }
    public partial class TEventoInfEvento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TCOrgaoIBGE cOrgao { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TAmb tpAmb { get; set; }
        public string dhEvento { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TEventoInfEventoTpEvento tpEvento { get; set; }
        public string nSeqEvento { get; set; }
        /// <summary>
        /// XmlSerializer leaves this out of the XML. It only tells the serializer whether Item is
        /// written as CNPJ or CPF, so it has to be set to match the number stored in Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.ItemChoiceType ItemElementName { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TEventoInfEventoVerEvento verEvento { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01.TEventoInfEventoDetEvento detEvento { get; set; }
        /// <summary>
        /// Item must hold a string, as both element attributes declare. Its element name comes from
        /// ItemElementName, not from its runtime type.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        public string chNFe { get; set; }
        public object Id { get; set; }
    }
    public partial class TEventoInfEventoDetEvento
    {
    }
    public partial class TEventoInfEventoTpEvento
    {
    }
    /// <summary>
    /// The single member has no explicit value, so it is 0 underneath. That makes it the default of
    /// a new TEventoInfEvento, and it is written as "100".
    /// </summary>
    public enum TEventoInfEventoVerEvento
    {
        [System.Xml.Serialization.XmlEnum("100")]
        Item100,
    }
}
