// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.Class
{
    /// <summary>
    /// XmlEnum maps each member to its text in the XML: Item1 is written as "1" and Item2 as "2".
    /// Any other text fails deserialization.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TAmb
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2,
    }
    /// <summary>
    /// Despite the type name, the values are the texts "1" and "2", not true or false. Item1 writes
    /// "1" and Item2 writes "2".
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TBoolean
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ctaconsult.com/nfse", IsNullable = false)]
    public partial class TNota
    {
    }
    /// <summary>
    /// Has a single member, so "1" is the only text this enum writes or accepts.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TTipoDeducao
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ctaconsult.com/nfse", IsNullable = false)]
    public partial class TTipoItemDeducao
    {
    }
    /// <summary>
    /// Item1 and Item2 are written as "1" and "2"; other texts are rejected when reading.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TTipoPessoa
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
        [System.Xml.Serialization.XmlEnum("2")]
        Item2,
    }
    /// <summary>
    /// Has a single member, so "1" is the only value available.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TTipoRecolhimento
    {
        [System.Xml.Serialization.XmlEnum("1")]
        Item1,
    }
    /// <summary>
    /// Item3 writes "3" and Item8 writes "8". Those are the only two texts accepted when reading.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TTipoTributacao
    {
        [System.Xml.Serialization.XmlEnum("3")]
        Item3,
        [System.Xml.Serialization.XmlEnum("8")]
        Item8,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ctaconsult.com/nfse", IsNullable = false)]
    public partial class TTipoValorDeducao
    {
    }
    /// <summary>
    /// Has no XmlEnum, so the member name itself is the text: SC is written and read as "SC".
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ctaconsult.com/nfse")]
    public enum TUf
    {
        SC,
    }
}
