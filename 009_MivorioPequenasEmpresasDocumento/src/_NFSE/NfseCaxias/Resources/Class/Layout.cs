// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class
{
    public partial class det
    {
        /// <summary>
        /// nItem is a string, so item numbering is whatever text the caller writes. Nothing here
        /// ties it to the det entry's position in the array.
        /// </summary>
        public string nItem { get; set; }
        /// <summary>
        /// serv holds the item's service data, with every amount in it kept as text.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.serv serv { get; set; }
    }
    public partial class end
    {
        /// <summary>
        /// Every member of end is a string written as given, so codes such as cMun and CEP keep
        /// their leading zeros.
        /// </summary>
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xBairro { get; set; }
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
        public string CEP { get; set; }
        public string cPais { get; set; }
        public string xPais { get; set; }
    }
    public partial class ender
    {
        public string cMun { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
        public string cPais { get; set; }
        public string xPais { get; set; }
    }
    public partial class envioLote
    {
        public string CNPJ { get; set; }
        /// <summary>
        /// versao is written as an attribute of envioLote itself, while CNPJ, dhTrans and the NFSe
        /// entries become child elements.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// dhTrans is a string, so its date-time format is left entirely to the caller.
        /// </summary>
        public string dhTrans { get; set; }
        /// <summary>
        /// XmlElement("NFSe") on an array writes one NFSe element per entry directly under
        /// envioLote, with no wrapper element; a null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("NFSe")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.NFSe[] NFSe { get; set; }
    }
    public partial class Id
    {
        public string cNFSe { get; set; }
        public string mod { get; set; }
        public string serie { get; set; }
        public string nNFSe { get; set; }
        /// <summary>
        /// dEmi is a DateTime written in xsd:dateTime form, while hEmi is a separate string. The
        /// two are not kept in step here.
        /// </summary>
        public global::System.DateTime dEmi { get; set; }
        public string hEmi { get; set; }
        public string tpNF { get; set; }
        public string refNF { get; set; }
        public string tpEmis { get; set; }
        public string ambienteEmi { get; set; }
        public string formaEmi { get; set; }
        public string empreitadaGlobal { get; set; }
    }
    public partial class infNFSe
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.Id Id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.prest prest { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.TomS TomS { get; set; }
        /// <summary>
        /// The det entries are written as repeated det elements directly under infNFSe, one per
        /// array entry.
        /// </summary>
        [System.Xml.Serialization.XmlElement("det")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.det[] det { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.total total { get; set; }
        public string infAdicLT { get; set; }
    }
    public partial class ISS
    {
        public string vISS { get; set; }
    }
    /// <summary>
    /// This enum is separate from the Canoas one. Its members CNPJ and CPF are upper case because
    /// they must match the element names TomS.Item takes.
    /// </summary>
    public enum ItemChoiceType
    {
        CNPJ,
        CPF,
    }
    public partial class NFSe
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.infNFSe infNFSe { get; set; }
    }
    public partial class pedidoCancelamentoLote
    {
        /// <summary>
        /// cLote and CNPJ are strings, so a lot code is written exactly as given; pedidoStatusLote
        /// carries the same pair.
        /// </summary>
        public string cLote { get; set; }
        public string CNPJ { get; set; }
    }
    public partial class pedidoStatusLote
    {
        public string cLote { get; set; }
        public string CNPJ { get; set; }
    }
    public partial class prest
    {
        public string CNPJ { get; set; }
        public string xNome { get; set; }
        public string IM { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.end end { get; set; }
        public string regimeTrib { get; set; }
    }
    public partial class serv
    {
        public string cServ { get; set; }
        public string cLCServ { get; set; }
        public string xServ { get; set; }
        public string localTributacao { get; set; }
        public string localVerifResServ { get; set; }
        public string uTrib { get; set; }
        public string qTrib { get; set; }
        /// <summary>
        /// vUnit, vServ, vDesc and pISS are strings, so the number format and decimal separator are
        /// set by whoever fills them; the serializer writes the text unchanged.
        /// </summary>
        public string vUnit { get; set; }
        public string vServ { get; set; }
        public string vDesc { get; set; }
        public string pISS { get; set; }
    }
    public partial class TomS
    {
        /// <summary>
        /// ItemElementName chooses whether Item is written as CNPJ or CPF and is set from the
        /// element name on reading. Left unset it is CNPJ, value 0.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Item holds the taker's document number as a string under the element name that
        /// ItemElementName selects.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.ender ender { get; set; }
        public string xNome { get; set; }
    }
    public partial class total
    {
        /// <summary>
        /// The total amounts are strings, and nothing here derives vServ, vtNF or vtLiq from the
        /// det entries; the caller computes them.
        /// </summary>
        public string vServ { get; set; }
        public string vtNF { get; set; }
        public string vtLiq { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class.ISS ISS { get; set; }
    }
}
