/*
 * Builds the request that asks for the status of an NF-e by its access key. A private method fills
 * the schema type TConsSitNFe with the key, the consult service code, the environment and the
 * schema version, and the public method serializes that object and returns the XML root element.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class XmlConsultaProtocolo : DocumentoEletronico
    {

        public XmlConsultaProtocolo(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
        }

        private TConsSitNFe GetConsultaProtocolo(string chaveAcesso)
        {
            return new TConsSitNFe
            {
                chNFe = chaveAcesso,
                xServ = TConsSitNFeXServ.CONSULTAR,
                tpAmb = base.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                versao = TVerConsSitNFe.Item310
            };
        }

        public XmlNode GetXmlConsultaProtocolo(string chaveAcesso)
        {
            return XmlUtils.SerializarToXmlDocument(GetConsultaProtocolo(chaveAcesso), true).DocumentElement;
        }
    }
}
