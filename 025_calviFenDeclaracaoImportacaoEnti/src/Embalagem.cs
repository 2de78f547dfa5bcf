/*
 * Maps the embalagem element: an integer type code, its name and an integer volume count.
 * XmlSerializer reads each straight from its child element with no conversion.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "embalagem")]
    public class Embalagem
    {
        [XmlElement(ElementName = "codigoTipoEmbalagem")]
        public int CodigoTipoEmbalagem { get; set; }
        [XmlElement(ElementName = "nomeEmbalagem")]
        public string NomeEmbalagem { get; set; }
        [XmlElement(ElementName = "quantidadeVolume")]
        public int QuantidadeVolume { get; set; }
    }
}
