/*
 * Maps a "nomenclaturaValorAduaneiro" XML element to three plain properties, with no value
 * conversion.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
	[XmlRoot(ElementName="nomenclaturaValorAduaneiro")]
	public class NomenclaturaValorAduaneiro
	{
		[XmlElement(ElementName = "atributo")]
		public string Atributo { get; set; }

		[XmlElement(ElementName = "especificacao")]
		public int Especificacao { get; set; }

		[XmlElement(ElementName = "nivelNome")]
		public string NivelNome { get; set; }
	}
}
