using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace Mivorio.PequenasEmpresas.Utils
{
    /// <summary>Assinatura de um documento XML inteiro.</summary>
    public static class UtilSignature
    {
        /// <summary>
        /// Assina o documento sobre o elemento de Id dado (o documento inteiro se vazio), põe a
        /// assinatura no fim do elemento raiz e devolve o XML assinado.
        /// </summary>
        public static string GetSignature(XmlDocument documento, string id, X509Certificate2 certificado)
        {
            var assinatura = XmlUtils.GetXmlDocument(XmlUtils.GetSignature(documento, id, certificado)).DocumentElement;
            documento.DocumentElement.AppendChild(documento.ImportNode(assinatura, true));
            return documento.OuterXml;
        }
    }
}
