/*
 * Describes an XMLDSig signature as classes for XmlSerializer. SignatureType is the root Signature
 * element and nests SignedInfo, SignatureValue and KeyInfo. SignedInfo holds the canonicalization
 * method, the signature method and one or more Reference entries, each with its transforms, digest
 * method, digest value and target URI. Every type is bound to the xmldsig namespace, so nested
 * elements are written in it without per-property namespace settings. The byte array members
 * become base64 text on serialization and are decoded back on deserialization, so callers assign
 * raw bytes, not base64 strings.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig
{
    /// <summary>A assinatura XMLDSig (ds:Signature) dos layouts que a descrevem por tipo (Abase, Thema).</summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// A null SignedInfo, SignatureValue or KeyInfo is left out of the output rather than
        /// written as an empty element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignedInfoType SignedInfo { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureValueType SignatureValue { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.KeyInfoType KeyInfo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignedInfoType
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.CanonicalizationMethodType CanonicalizationMethod { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureMethodType SignatureMethod { get; set; }
        /// <summary>
        /// Each array item becomes its own Reference element directly under SignedInfo, with no
        /// wrapping element; a null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Reference")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.ReferenceType[] Reference { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class CanonicalizationMethodType
    {
        [System.Xml.Serialization.XmlAttribute(DataType = "anyURI")]
        public string Algorithm { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignatureMethodType
    {
        [System.Xml.Serialization.XmlAttribute(DataType = "anyURI")]
        public string Algorithm { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class ReferenceType
    {
        /// <summary>
        /// Written as a Transforms wrapper holding one Transform element per array item; with
        /// IsNullable = false, null items are skipped instead of written with xsi:nil.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Transform", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.TransformType[] Transforms { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.DigestMethodType DigestMethod { get; set; }
        [System.Xml.Serialization.XmlElement(DataType = "base64Binary")]
        public byte[] DigestValue { get; set; }
        /// <summary>
        /// Serialized as the URI attribute of Reference, not as a child element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute(DataType = "anyURI")]
        public string URI { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class TransformType
    {
        [System.Xml.Serialization.XmlAttribute(DataType = "anyURI")]
        public string Algorithm { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class DigestMethodType
    {
        [System.Xml.Serialization.XmlAttribute(DataType = "anyURI")]
        public string Algorithm { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignatureValueType
    {
        /// <summary>
        /// XmlText makes the base64 text the element's own content, with no child element around
        /// it.
        /// </summary>
        [System.Xml.Serialization.XmlText(DataType = "base64Binary")]
        public byte[] Value { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class KeyInfoType
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.X509DataType X509Data { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class X509DataType
    {
        /// <summary>
        /// The certificate's bytes, written as base64 text inside the X509Certificate element.
        /// </summary>
        [System.Xml.Serialization.XmlElement(DataType = "base64Binary")]
        public byte[] X509Certificate { get; set; }
    }
}
