/*
 * Wraps invoice entries; XmlElement on the list writes each Fatura as a repeated fatura child
 * without an extra array element.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    [XmlRoot(ElementName = "tbfatura")]
	public class Tbfatura
	{
		[XmlElement(ElementName = "fatura")]
		public List<Fatura> Fatura { get; set; }
	}
}
