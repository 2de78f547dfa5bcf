/*
 * Maps a destaqueNcm element whose only child, numeroDestaque, is read as an int.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "destaqueNcm")]
    public class DestaqueNcm
    {
        [XmlElement(ElementName = "numeroDestaque")]
        public int NumeroDestaque { get; set; }
    }
}
