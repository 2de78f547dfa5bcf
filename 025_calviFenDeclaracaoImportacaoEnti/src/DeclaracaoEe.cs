/*
 * Maps the declaracaoEe element for XmlSerializer: two integer bounds, faixaInicial and
 * faixaFinal, and a number kept as text. The bounds are not checked against each other.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "declaracaoEe")]
    public class DeclaracaoEe
    {
        [XmlElement(ElementName = "faixaFinal")]
        public int FaixaFinal { get; set; }
        [XmlElement(ElementName = "faixaInicial")]
        public int FaixaInicial { get; set; }
        [XmlElement(ElementName = "numeroDeclaracaoEstrangeira")]
        public string NumeroDeclaracaoEstrangeira { get; set; }
    }
}
