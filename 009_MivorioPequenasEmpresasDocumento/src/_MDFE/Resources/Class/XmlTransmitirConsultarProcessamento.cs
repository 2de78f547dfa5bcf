/*
 * Builds the XML request that asks about processing for a receipt number. The constructor keeps
 * environment, layout version and recibo. GetXmlConsultar copies them into a new TConsReciMDFe on
 * each call, serializes it, and returns the root element.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class XmlTransmitirConsultarProcessamento
    {
        private readonly Ambiente ambiente;
        private readonly string versaoLayout;
        private readonly string recibo;
        public XmlTransmitirConsultarProcessamento(Ambiente ambiente, string versaoLayout, string recibo)
        {
            this.ambiente = ambiente;
            this.versaoLayout = versaoLayout;
            this.recibo = recibo;
        }

        public XmlNode GetXmlConsultar()
        {
            return XmlUtils.SerializarToXmlDocument(CreateXmlConsular(), true).DocumentElement;
        }


        private TConsReciMDFe CreateXmlConsular()
        {
            // Unlike the other request builders, this message sets no xServ. It carries only
            // versao, tpAmb and the receipt in nRec.
            return new TConsReciMDFe
                {
                    versao = versaoLayout,
                    tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                    nRec = recibo
                };
        }
    }
}
