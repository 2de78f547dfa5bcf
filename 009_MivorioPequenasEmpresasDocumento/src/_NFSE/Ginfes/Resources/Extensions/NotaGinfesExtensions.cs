/*
 * Prefixes "ns2:" to every text occurrence of each distinct root-child element name, anywhere in
 * the string. Non-element root children make Cast throw.
 */
using System.Linq;
using System.Xml.Linq;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Extensions
{
	public static class NotaGinfesExtensions
	{
		public static string AjustXmlResponse(this string xml)
		{
			var xmlResponse = XDocument.Parse(xml);
			foreach (string localName in xmlResponse.Root.Nodes().Cast<XElement>().Select(e => e.Name.LocalName).Distinct())

			{
				xml = xml.Replace(localName, "ns2:" + localName);
			}
			return xml;
		}
	}
}
