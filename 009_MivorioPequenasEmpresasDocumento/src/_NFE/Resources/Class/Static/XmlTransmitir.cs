/*
 * Builds the XML for an NF-e submission batch: GetXml wraps one TNFe, whose infNFe comes from
 * GetInfNFe, in a TEnviNFe envelope and serializes it through XmlUtils. GetInfNFe sets no
 * properties, so nfeTransmitir is passed along the chain but none of its data reaches the output.
 */
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Static
{
    public static class XmlTransmitir
    {
        private static object GetTEnviNFe(NFETransmitir nfeTransmitir)
        {
            return new TEnviNFe
            {
                idLote = "",
                versao = "",
                NFe = GetNFe(nfeTransmitir)
            };
        }

        private static TNFe[] GetNFe(NFETransmitir nfeTransmitir)
        {
            // The batch always holds exactly one NF-e.
            return new[]
            {
                new TNFe {infNFe = GetInfNFe(nfeTransmitir)}
            };
        }

        private static TNFeInfNFe GetInfNFe(NFETransmitir nfeTransmitir)
        {
            return new TNFeInfNFe
            {
            };
        }

        public static XmlNode GetXml(NFETransmitir nfeTransmitir)
        {
            return XmlUtils.SerializarToXmlDocument(GetTEnviNFe(nfeTransmitir), true);
        }
    }
}
