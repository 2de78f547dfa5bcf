/*
 * Wraps service lines; XmlElement on the list writes each Servico as a repeated servico child
 * without an extra array element.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    [XmlRoot(ElementName = "tbservico")]
	public class Tbservico
	{
		[XmlElement(ElementName = "servico")]
		public List<Servico> Servico { get; set; }
	}
}
