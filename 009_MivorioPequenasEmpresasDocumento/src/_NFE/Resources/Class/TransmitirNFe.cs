/*
 * Builds and sends an NF-e transmission. Transmitir serializes the request to XML with version
 * "3.10" and stores that XML in a result object. It then calls GetReturnTransmission, which fills
 * the same object. That result is a single instance field, so the XML and messages from earlier
 * calls stay in it.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    internal partial class TransmitirNFe : DocumentoEletronico
    {
        private IWebService webService;
        private NFERetorno nfeRetorno = new NFERetorno();

        public TransmitirNFe(IWebService webService, UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
            this.webService = webService;
        }

        public NFERetorno Transmitir(NFETransmitir nfeTransmitir)
        {
            // If an earlier call on this instance left any message, every later call returns that
            // same result at once and builds no new XML.
            if (this.nfeRetorno.Mensagens.Count > 0)
                return this.nfeRetorno;

            nfeRetorno.Xmls.Add(2, new XmlTransmitirNFe(Ambiente, "3.10", nfeTransmitir, Certificado, da).GetXmlTransmitir().OuterXml);

            this.GetReturnTransmission();

            if (this.nfeRetorno.Mensagens.Count > 0)
                return this.nfeRetorno;

            return this.nfeRetorno;
        }
    }
}
