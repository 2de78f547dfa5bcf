/*
 * Finds the first Cabecalho element anywhere in a service response and deserializes it with
 * XmlUtils into success flag and lot number; returns null when absent.
 */
using System.Linq;
using System.Xml.Linq;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class
{
    public class Cabecalho
    {
		public bool Sucesso { get; set; }
		public long NumeroLote { get; set; }
		public string Assincrono { get; set; }

		public static Cabecalho GetCabecalhoFromXml(string xml)
        {
            var d = XDocument.Parse(xml);
            var cabecalho = d.Descendants("Cabecalho").FirstOrDefault();

            return cabecalho != null ? XmlUtils.Deserializar<Cabecalho>(cabecalho.ToString()) : null;
        }
    }
}
