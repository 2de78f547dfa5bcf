/*
 * Builds the XML request for service status. It needs no key, CNPJ or receipt, only the
 * environment and the layout version. GetXmlConsultar fills a new TConsStatServ on each call and
 * returns the root element of its serialized document.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class XmlTransmitirConsultarServicoStatus
    {
        private readonly string versaoLayout;
        private readonly Ambiente ambiente;
        public XmlTransmitirConsultarServicoStatus(Ambiente ambiente, string versaoLayout)
        {
            this.versaoLayout = versaoLayout;
            this.ambiente = ambiente;
        }

        public XmlNode GetXmlConsultar()
        {
            return XmlUtils.SerializarToXmlDocument(CreateXmlConsultar(), true).DocumentElement;
        }


        private TConsStatServ CreateXmlConsultar()
        {
            // tpAmb is Item1 for Producao and Item2 for any other Ambiente, and xServ is always
            // the fixed text STATUS.
            return new TConsStatServ
                {
                    tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                    versao = versaoLayout,
                    xServ = "STATUS"
                };
        }
    }
}
