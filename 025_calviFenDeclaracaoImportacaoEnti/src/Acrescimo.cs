/*
 * Maps an acrescimo XML element onto a plain object for XmlSerializer, binding each property to
 * one child element by name.
 */
#region using
using System.Xml.Serialization;
#endregion

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "acrescimo")]
    public class Acrescimo
    {

        [XmlElement(ElementName = "codigoAcrescimo")]
        public int CodigoAcrescimo { get; set; }

        [XmlElement(ElementName = "denominacao")]
        public string Denominacao { get; set; }

        [XmlElement(ElementName = "moedaNegociadaCodigo")]
        public int MoedaNegociadaCodigo { get; set; }

        [XmlElement(ElementName = "moedaNegociadaNome")]
        public string MoedaNegociadaNome { get; set; }

        /// <summary>
        /// Kept as a string, so the amount is taken as written and any parsing is left to callers.
        /// </summary>
        [XmlElement(ElementName = "valorMoedaNegociada")]
        public string ValorMoedaNegociada { get; set; }

        [XmlElement(ElementName = "valorReais")]
        public string ValorReais { get; set; }
    }
}
