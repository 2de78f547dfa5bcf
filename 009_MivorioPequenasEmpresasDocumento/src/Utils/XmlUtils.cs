using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.Utils
{
    /// <summary>
    /// Serialização, assinatura digital (XMLDSig enveloped, RSA-SHA1, C14N) e validação por schema
    /// dos documentos eletrônicos.
    /// </summary>
    public static class XmlUtils
    {
        private static XmlWriterSettings WriterSettings(bool omitirDeclaracao) => new XmlWriterSettings
        {
            OmitXmlDeclaration = omitirDeclaracao,
            Indent = false
        };

        /// <summary>
        /// Serializa o objeto em texto XML; omitirDeclaracao tira o &lt;?xml ...?&gt;, que é a de um
        /// texto (encoding="utf-16"). Sem namespaces a raiz só declara o seu namespace (sem xsi/xsd).
        /// </summary>
        public static string Serializar(object objeto, bool omitirDeclaracao = false, XmlSerializerNamespaces namespaces = null)
        {
            var serializer = new XmlSerializer(objeto.GetType());
            using (var texto = new StringWriter())
            {
                using (var writer = XmlWriter.Create(texto, WriterSettings(omitirDeclaracao)))
                    serializer.Serialize(writer, objeto, namespaces ?? new XmlSerializerNamespaces(new[] { new XmlQualifiedName("", new XmlReflectionImporter().ImportTypeMapping(objeto.GetType()).Namespace) }));
                return texto.ToString();
            }
        }

        public static XmlDocument SerializarToXmlDocument(object objeto, bool omitirDeclaracao = false, XmlSerializerNamespaces namespaces = null)
            => GetXmlDocument(Serializar(objeto, omitirDeclaracao, namespaces));

        public static T Deserializar<T>(string xml) => (T)Deserializar(xml, typeof(T));

        public static object Deserializar(string xml, Type tipo)
        {
            var serializer = new XmlSerializer(tipo);
            using (var reader = new StringReader(xml))
                return serializer.Deserialize(reader);
        }

        public static XmlDocument GetXmlDocument(string xml)
        {
            var document = new XmlDocument { PreserveWhitespace = true };
            document.LoadXml(xml);
            return document;
        }

        /// <summary>
        /// Valida o XML contra os schemas (textos XSD). Lança XmlSchemaValidationException com as
        /// mensagens de todos os erros encontrados.
        /// </summary>
        public static void ValidadeSchema(string xml, params string[] schemas)
        {
            var set = new XmlSchemaSet { XmlResolver = null };
            foreach (var schema in schemas.Where(s => !string.IsNullOrEmpty(s)))
                using (var reader = XmlReader.Create(new StringReader(schema), new XmlReaderSettings { DtdProcessing = DtdProcessing.Ignore, XmlResolver = null }))
                    set.Add(null, reader);
            set.Compile();

            var erros = new StringBuilder();
            var settings = new XmlReaderSettings { ValidationType = ValidationType.Schema, Schemas = set };
            settings.ValidationEventHandler += (s, e) => erros.AppendLine(e.Message);
            using (var reader = XmlReader.Create(new StringReader(xml), settings))
                while (reader.Read()) { }
            if (erros.Length > 0)
                throw new XmlSchemaValidationException(erros.ToString().Trim());
        }

        /// <summary>
        /// Assina o documento sobre o elemento de atributo Id igual a id (o documento inteiro se id for
        /// vazio) e devolve o XML do elemento Signature.
        /// </summary>
        public static string GetSignature(XmlDocument documento, string id, X509Certificate2 certificado)
            => CreateSignature(documento, id, certificado).OuterXml;

        /// <summary>Assina o objeto serializado e devolve o elemento Signature.</summary>
        public static XmlElement GetSignature(object objeto, string id, X509Certificate2 certificado)
            => CreateSignature(SerializarToXmlDocument(objeto, true), id, certificado);

        /// <summary>Assina o objeto serializado e devolve a assinatura como o tipo de layout T (SignatureType).</summary>
        public static T GetSignature<T>(object objeto, string id, X509Certificate2 certificado)
            => Deserializar<T>(GetSignature(objeto, id, certificado).OuterXml);

        private static XmlElement CreateSignature(XmlDocument documento, string id, X509Certificate2 certificado)
        {
            var signedXml = new SignedXml(documento) { SigningKey = certificado.PrivateKey };
            signedXml.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA1Url;
            signedXml.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigC14NTransformUrl;
            var reference = new Reference(string.IsNullOrEmpty(id) ? "" : "#" + id) { DigestMethod = SignedXml.XmlDsigSHA1Url };
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            reference.AddTransform(new XmlDsigC14NTransform());
            signedXml.AddReference(reference);
            var keyInfo = new KeyInfo();
            keyInfo.AddClause(new KeyInfoX509Data(certificado));
            signedXml.KeyInfo = keyInfo;
            signedXml.ComputeSignature();
            return signedXml.GetXml();
        }

        /// <summary>Assinatura RSA-SHA1 do texto, em Base64 (assinatura de campos, não de XML).</summary>
        public static string GetSignData(string dados, X509Certificate2 certificado)
        {
            var rsa = (RSA)certificado.PrivateKey;
            var assinatura = rsa.SignData(Encoding.ASCII.GetBytes(dados), HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1);
            return Convert.ToBase64String(assinatura);
        }
    }
}
