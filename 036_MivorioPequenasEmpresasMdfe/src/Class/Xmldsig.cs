// Layout classes of the XML-DSig schema (http://www.w3.org/2000/09/xmldsig#) for the enveloped
// signature of the MDF-e and its events.
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Mdfe.Class
{
    /// <summary>
    /// These classes only hold the signature's data for serialization; nothing here computes or
    /// checks a digest or signature value.
    /// </summary>
    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public class SignatureType
    {
        public SignedInfoType SignedInfo { get; set; }
        public SignatureValueType SignatureValue { get; set; }
        public KeyInfoType KeyInfo { get; set; }

        [XmlAttribute(DataType = "ID")]
        public string Id { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class SignedInfoType
    {
        public AlgorithmType CanonicalizationMethod { get; set; }
        public AlgorithmType SignatureMethod { get; set; }

        /// <summary>
        /// Each item is a separate Reference element directly under SignedInfo.
        /// </summary>
        [XmlElement("Reference")]
        public ReferenceType[] Reference { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class AlgorithmType
    {
        [XmlAttribute(DataType = "anyURI")]
        public string Algorithm { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class ReferenceType
    {
        /// <summary>
        /// Written as a Transforms wrapper with one Transform child per item.
        /// </summary>
        [XmlArrayItem("Transform", IsNullable = false)]
        public AlgorithmType[] Transforms { get; set; }

        public AlgorithmType DigestMethod { get; set; }

        /// <summary>
        /// The serializer writes these bytes as Base64 text and decodes them when reading, so
        /// assign raw bytes, not a Base64 string.
        /// </summary>
        [XmlElement(DataType = "base64Binary")]
        public byte[] DigestValue { get; set; }

        [XmlAttribute(DataType = "anyURI")]
        public string URI { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class SignatureValueType
    {
        /// <summary>
        /// XmlText makes the Base64 of these bytes the element's text content.
        /// </summary>
        [XmlText(DataType = "base64Binary")]
        public byte[] Value { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class KeyInfoType
    {
        public X509DataType X509Data { get; set; }
    }

    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public class X509DataType
    {
        /// <summary>
        /// Raw certificate bytes, handled as Base64 in the same way as DigestValue.
        /// </summary>
        [XmlElement(DataType = "base64Binary")]
        public byte[] X509Certificate { get; set; }
    }
}
