/*
 * Pulls the first ConsultaNFSe element of a response into a note number and verification code,
 * used to request the issued note; null when absent.
 */
using System.Linq;
using System.Xml.Linq;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class
{
	public class ConsultaNFSe
	{
		public int NumeroNFe { get; set; }
		public string CodigoVerificacao { get; set; }

		public static ConsultaNFSe GetCabecalhoFromXml(string xml)
		{
			var d = XDocument.Parse(xml);
			var cabecalho = d.Descendants("ConsultaNFSe").FirstOrDefault();

			return cabecalho != null ? XmlUtils.Deserializar<ConsultaNFSe>(cabecalho.ToString()) : null;
		}
	}
}
