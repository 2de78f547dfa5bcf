/*
 * XML-serializable invoice entry: number, due date and amount, each written as preformatted text
 * in its own child element.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    [XmlRoot(ElementName = "fatura")]
	public class Fatura
	{
		[XmlElement(ElementName = "numfatura")]
		public string Numfatura { get; set; }
		[XmlElement(ElementName = "vencimentofatura")]
		public string Vencimentofatura { get; set; }
		[XmlElement(ElementName = "valorfatura")]
		public string Valorfatura { get; set; }
	}
}
