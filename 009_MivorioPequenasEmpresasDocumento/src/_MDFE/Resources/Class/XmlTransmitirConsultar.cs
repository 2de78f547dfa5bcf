/*
 * Builds the XML request that asks for the situation of one document by its chMDFe key. The
 * constructor stores environment, layout version and key, and GetXmlConsultar fills a new
 * TConsSitMDFe from those fields on every call. It then hands back the root element of the
 * serialized document.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class XmlTransmitirConsultar
    {
        private readonly Ambiente ambiente;
        private readonly string versaoLayout;
        private readonly string chave;
        public XmlTransmitirConsultar(Ambiente ambiente, string versaoLayout, string chave)
        {
            this.ambiente = ambiente;
            this.versaoLayout = versaoLayout;
            this.chave = chave;
        }

        public XmlNode GetXmlConsultar()
        {
            // Only the DocumentElement is returned, and this class keeps no reference to the
            // XmlDocument that owns it.
            return XmlUtils.SerializarToXmlDocument(CreateXmlConsular(), true).DocumentElement;
        }


        private object CreateXmlConsular()
        {
            // tpAmb is Item1 only when ambiente is Producao, and every other Ambiente value yields
            // Item2; xServ is the fixed text CONSULTAR.
            return new TConsSitMDFe
                {
                    versao = versaoLayout,
                    tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                    xServ = "CONSULTAR",
                    chMDFe = chave
                };
        }
    }
}
