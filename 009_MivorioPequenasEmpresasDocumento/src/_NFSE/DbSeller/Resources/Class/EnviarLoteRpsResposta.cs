/*
 * Maps an XML document in the urn:DBSeller namespace onto classes for XmlSerializer, with
 * EnviarLoteRpsResposta as the root holding Protocolo, DataRecebimento and NumeroLote as text and
 * an optional ListaMensagemRetorno of code, message and correction entries.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller.Resources.Class
{
    
    [XmlRoot(ElementName = "MensagemRetorno", Namespace = "urn:DBSeller")]
    public class MensagemRetorno
    {
        [XmlElement(ElementName = "Codigo", Namespace = "urn:DBSeller")]
        public string Codigo { get; set; }
        [XmlElement(ElementName = "Mensagem", Namespace = "urn:DBSeller")]
        public string Mensagem { get; set; }
        [XmlElement(ElementName = "Correcao", Namespace = "urn:DBSeller")]
        public string Correcao { get; set; }
    }
    
    [XmlRoot(ElementName = "ListaMensagemRetorno", Namespace = "urn:DBSeller")]
    public class ListaMensagemRetorno
    {
        /// <summary>
        /// Because XmlElement sits on the list itself, each MensagemRetorno child becomes one list
        /// item directly, with no extra wrapper element between them.
        /// </summary>
        [XmlElement(ElementName = "MensagemRetorno", Namespace = "urn:DBSeller")]
        public List<MensagemRetorno> MensagemRetorno { get; set; }
    }
    
    [XmlRoot(ElementName = "EnviarLoteRpsResposta", Namespace = "urn:DBSeller")]
    public class EnviarLoteRpsResposta
    {
        [XmlElement(ElementName = "Protocolo", Namespace = "urn:DBSeller")]
        public string Protocolo { get; set; }
        /// <summary>
        /// Kept as a string, so deserializing never parses or checks the date format.
        /// </summary>
        [XmlElement(ElementName = "DataRecebimento", Namespace = "urn:DBSeller")]
        public string DataRecebimento { get; set; }
        [XmlElement(ElementName = "NumeroLote", Namespace = "urn:DBSeller")]
        public string NumeroLote { get; set; }
        [XmlElement(ElementName = "ListaMensagemRetorno", Namespace = "urn:DBSeller")]
        public ListaMensagemRetorno ListaMensagemRetorno { get; set; }
        /// <summary>
        /// The xmlns namespace binds this to the xmlns:ii declaration on the root element.
        /// </summary>
        [XmlAttribute(AttributeName = "ii", Namespace = "http://www.w3.org/2000/xmlns/")]
        public string Ii { get; set; }
    }

}
