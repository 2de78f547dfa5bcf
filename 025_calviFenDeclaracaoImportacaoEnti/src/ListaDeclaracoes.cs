/*
 * Root wrapper for XmlSerializer: the ListaDeclaracoes element, holding a single
 * declaracaoImportacao child.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "ListaDeclaracoes")]
    public class ListaDeclaracoes
    {
        [XmlElement(ElementName = "declaracaoImportacao")]
        public DeclaracaoImportacao DeclaracaoImportacao { get; set; }
    }
}
