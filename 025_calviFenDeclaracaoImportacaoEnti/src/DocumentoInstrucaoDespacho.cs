/*
 * Maps one documentoInstrucaoDespacho element: an integer type code, its name, and a number kept
 * as text so its characters pass through unchanged. DeclaracaoImportacao holds these as a repeated
 * list.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "documentoInstrucaoDespacho")]
    public class DocumentoInstrucaoDespacho
    {
        [XmlElement(ElementName = "codigoTipoDocumentoDespacho")]
        public int CodigoTipoDocumentoDespacho { get; set; }
        [XmlElement(ElementName = "nomeDocumentoDespacho")]
        public string NomeDocumentoDespacho { get; set; }
        [XmlElement(ElementName = "numeroDocumentoDespacho")]
        public string NumeroDocumentoDespacho { get; set; }
    }
}
