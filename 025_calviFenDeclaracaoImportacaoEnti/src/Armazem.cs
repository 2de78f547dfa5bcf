/*
 * Maps the armazem XML element, whose only child is the nomeArmazem text, for XmlSerializer.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "armazem")]
    public class Armazem
    {
        [XmlElement(ElementName = "nomeArmazem")]
        public string NomeArmazem { get; set; }
    }
}
