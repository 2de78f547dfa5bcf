/*
 * Gives XmlSerializer a shape for the ErroWebServiceResposta root in namespace urn:DBSeller: a
 * single code and message, a message list, or both.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller.Resources.Class
{
    [XmlRoot(ElementName = "ErroWebServiceResposta", Namespace = "urn:DBSeller")]
    public class ErroWebServiceResposta
    {
        /// <summary>
        /// Each element missing from the reply stays null after deserialization.
        /// </summary>
        [XmlElement(ElementName = "CodigoErro", Namespace = "urn:DBSeller")]
        public string CodigoErro { get; set; }
        [XmlElement(ElementName = "MensagemErro", Namespace = "urn:DBSeller")]
        public string MensagemErro { get; set; }
        [XmlElement(ElementName = "ListaMensagemRetorno", Namespace = "urn:DBSeller")]
        public ListaMensagemRetorno ListaMensagemRetorno { get; set; }
        /// <summary>
        /// This is the xmlns:ii prefix declaration, not a data attribute.
        /// </summary>
        [XmlAttribute(AttributeName = "ii", Namespace = "http://www.w3.org/2000/xmlns/")]
        public string Ii { get; set; }
    }

}
