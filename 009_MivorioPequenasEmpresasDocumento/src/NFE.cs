using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008i;
using Mivorio.PequenasEmpresas.Utils.Resources.Class;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Static;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Exceptions;
using Mivorio.PequenasEmpresas.Utils.Exceptions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos
{
    /// <summary>
    /// Entry point for NF-e operations. Only Transmitir calls a web service.
    /// </summary>
    public class NFE : DocumentoEletronico
    {
        #region .: Privado :.
        /// <summary>
        /// Versao que compoe o Layout das tags
        /// </summary>
        internal const string VERSAO_LAYOUT = "3.10";
        #endregion

        public NFE(X509Certificate2 certificado, Ambiente ambiente, UnidadeFederativa unidadeFederativa)
            : base(unidadeFederativa, certificado, ambiente) { }

        #region .: WebServices :.
        /// <summary>
        /// Sets the SOAP header on the generated proxy through reflection. The proxy must expose a
        /// property named nfeCabecMsgValue (the importer's name for the nfeCabecMsg header) whose
        /// type has cUF and versaoDados string properties,
        /// otherwise GetProperty returns null and the call throws.
        /// </summary>
        private IWebService GetWebService(Wsdl wsdl)
        {
            var webService = new WebService(wsdl.Url, wsdl.ServiceName, Certificado);
            var nfeCabecMsg = Activator.CreateInstance(webService.WebServiceInstance.GetType().GetProperty("nfeCabecMsgValue").PropertyType);
            // cUF receives the integer value of da as text, so the enum values must equal the
            // codes the service expects.
            nfeCabecMsg.GetType().GetProperty("cUF").SetValue(nfeCabecMsg, ((Int32)da).ToString(), null);
            // versaoDados carries VERSAO_LAYOUT "3.10". Changing the constant changes the header
            // of every NF-e request.
            nfeCabecMsg.GetType().GetProperty("versaoDados").SetValue(nfeCabecMsg, VERSAO_LAYOUT, null);
            webService.WebServiceInstance.GetType().GetProperty("nfeCabecMsgValue").SetValue(webService.WebServiceInstance, nfeCabecMsg, null);
            return webService;
        }
        #endregion

        /// <summary>
        /// Transmissão da NFE para SEFAZ, podendo primeiro validar, assinar e consultar a NFE valida.
        /// </summary>
        public NFERetorno Transmitir(NFETransmitir nfeTransmitir)
        {
            // The endpoint is chosen by environment, da and operation, unlike MDF-e, which
            // resolves by environment only.
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, da, TipoOperacao.NFeAutorizacao);
            var webService = GetWebService(wsdlAndWebservice);
            return new TransmitirNFe(webService, da, Certificado, Ambiente).Transmitir(nfeTransmitir);    
        }

        public NFERetorno Cancelar(NFECancelar nfeCancelar)
        {
            return null;
        }

        public NFERetorno Inutilizar(NFEInutilizar nfeInutilizar)
        {
            return null;
        }

        public NFERetorno ConsultarSituacao()
        {
            return null;
        }

        public NFERetorno ConsultarStatus()
        {
            return null;
        }

        public NFERetorno ConsultarCadastro()
        {
            return null;
        }
    }
}
