/*
 * Builds the XML for an event request on an NF-e: GetXml calls GetTEnvEvento, which nests one
 * TEvento holding the info block from GetTEventoInfEvento, then serializes the envelope with
 * XmlUtils. Only the environment and the NF-e key from nfeCancelar reach the output; the other
 * info fields are left null.
 */
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Static
{
    public static class XmlCancelar
    {
        private static object GetTEnvEvento(NFECancelar nfeCancelar, Ambiente ambiente)
        {
            return new TEnvEvento
            {
                idLote = "",
                versao = "1.0",
                evento = GetTEvento(nfeCancelar, ambiente)
            };
        }

        private static TEvento[] GetTEvento(NFECancelar nfeCancelar, Ambiente ambiente)
        {
            // The event array always has exactly one entry, so each request built here carries a
            // single event.
            return new[]
            {
                new TEvento
                {
                    versao = "1.0",
                    infEvento = GetTEventoInfEvento(nfeCancelar, ambiente)
                }
            };
        }

        private static TEventoInfEvento GetTEventoInfEvento(NFECancelar nfeCancelar, Ambiente ambiente)
        {
            // Ambiente is cast straight to TAmb, so the two enums must share the same underlying
            // numeric values for the environment to map correctly.
            return new TEventoInfEvento
            {
                Id = null,
                tpAmb = (TAmb) ambiente,
                chNFe = nfeCancelar.ChaveNfe,
                dhEvento = null,
                Item = null,
                nSeqEvento = null
            };
        }


        public static XmlNode GetXml(NFECancelar nfeCancelar, Ambiente ambiente)
        {
            return XmlUtils.SerializarToXmlDocument(GetTEnvEvento(nfeCancelar, ambiente), true);
        }
    }
}
