/*
 * Sends MDF-e requests to web services chosen by Ambiente and operation type. Each call resolves
 * the WSDL and address through WsdlService, builds a WebServiceMDFe from Certificado and da, and
 * then either calls a named SOAP method itself or hands the service to a transmitter object. The
 * three queries deserialize the reply and append "cStat-xMotivo" to a single MDFERetorno field
 * that lives as long as the MDFE instance. Repeated queries on one instance therefore return that
 * same object, with earlier messages still in it. Transmission and the events return whatever
 * their transmitter builds.
 */
using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Static;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos
{
    public class MDFE : DocumentoEletronico
    {
        #region .: Privado :.
        /// <summary>
        /// Versao que compoe o Layout das tags
        /// </summary>
        internal const string VERSAO_LAYOUT = "1.00";

        /// <summary>
        /// Retorno utilizado para os metodos
        /// </summary>
        private MDFERetorno mdfeRetorno = new MDFERetorno();
        #endregion

        public MDFE(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente) { }

        #region .: Eventos :.
        private MDFERetorno GetConsultaServico()
        {
            // Resolution takes only Ambiente and the operation type; no UF is passed at this step.
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeStatusServico);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeStatusServico = webService.GetWebService(wsdlAndWebservice);
            // The method name must match an operation on the resolved service. The request XML
            // carries Ambiente and layout "1.00".
            var mdfeXmlRetorno = mdfeStatusServico.ExecuteMethod<XmlNode>("mdfeStatusServicoMDF", new XmlTransmitirConsultarServicoStatus(Ambiente, VERSAO_LAYOUT).GetXmlConsultar());
            // Reading OuterXml keeps the root element, so the whole reply deserializes as one
            // TRetConsStatServ.
            var statusServico = XmlUtils.Deserializar<TRetConsStatServ>(mdfeXmlRetorno.OuterXml);
            // For example, a reply with cStat 123 and xMotivo "abc" adds the message "123-abc".
            mdfeRetorno.Mensagens.Add(String.Format("{0}-{1}", statusServico.cStat, statusServico.xMotivo));
            // This returns the shared field itself. A caller holding a result from an earlier
            // query sees this message appear there too.
            return mdfeRetorno;
        }

        private MDFERetorno GetConsultaSituacao(String chave)
        {
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeConsulta);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeConsulta = webService.GetWebService(wsdlAndWebservice);
            // The access key goes into the request XML as given, together with Ambiente and layout
            // "1.00".
            var mdfeXmlRetorno = mdfeConsulta.ExecuteMethod<XmlNode>("mdfeConsultaMDF", new XmlTransmitirConsultar(Ambiente, VERSAO_LAYOUT, chave).GetXmlConsultar());
            var consulta = XmlUtils.Deserializar<TRetConsSitMDFe>(mdfeXmlRetorno.OuterXml);
            // The message is added to the same list that status and open-manifest queries write
            // to.
            mdfeRetorno.Mensagens.Add(String.Format("{0}-{1}", consulta.cStat, consulta.xMotivo));
            return mdfeRetorno;
        }

        private MDFERetorno GetConsultaNaoEncerrado(String cnpj)
        {
            var webService = new WebServiceMDFe(Certificado, da);
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeConsNaoEnc);
            var mdfeConsultaNaoEncerrado = webService.GetWebService(wsdlAndWebservice);
            // The CNPJ is placed in the request as given, with no check in this method.
            var mdfeXmlRetorno = mdfeConsultaNaoEncerrado.ExecuteMethod<XmlNode>("mdfeConsNaoEnc", new XmlTransmitirConsultarMDFeNaoEncerrado(Ambiente, VERSAO_LAYOUT, cnpj).GetXmlConsultar());
            var consultaNaoEncerrado = XmlUtils.Deserializar<TRetConsMDFeNaoEnc>(mdfeXmlRetorno.OuterXml);
            mdfeRetorno.Mensagens.Add(String.Format("{0}-{1}", consultaNaoEncerrado.cStat, consultaNaoEncerrado.xMotivo));
            // The null check covers a reply with no infMDFe entries, in which case only the status
            // message is added.
            if (consultaNaoEncerrado.infMDFe != null)
                for (var i = 0; i < consultaNaoEncerrado.infMDFe.Length; i++)
                    mdfeRetorno.Xmls.Add(i, XmlUtils.SerializarToXmlDocument(consultaNaoEncerrado.infMDFe[i], true));
            // Returns the shared field with both the message and any serialized entries.
            return mdfeRetorno;
        }
        #endregion

        #region .: Metodos :.
        /// <summary>
        /// Transmite o arquivo para a SEFAZ
        /// </summary>        
        /// <returns>Codigo de Retorno</returns>
        public MDFERetorno Transmitir(MDFETransmitir mdfeTransmitir)
        {
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeRecepcao);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeRecepcao = webService.GetWebService(wsdlAndWebservice);
            // TransmitirMDFe receives the resolved service, da, Certificado and Ambiente and
            // builds its own result, so the shared field is not touched.
            return new TransmitirMDFe(mdfeRecepcao, da, Certificado, Ambiente).Transmitir(mdfeTransmitir);
        }

        /// <summary>
        /// Consultar Status da SEFAZ        
        /// </summary>
        /// <returns>Retorno do WebService</returns>
        public MDFERetorno ConsultarServicoStatus()
        {
            // Delegates to the private status query, so its result is the shared field.
            return GetConsultaServico();
        }

        /// <summary>
        /// Realiza a consulta de um MDF-e - Gera Parametros
        /// </summary>
        /// <param name="chave">Parametros de Consulta MDF-e</param>
        /// <returns>Consulta do MDF-e</returns>
        public MDFERetorno Consultar(String chave)
        {
            return GetConsultaSituacao(chave);
        }

        /// <summary>
        /// Realiza a consulta de MDF-e não encerrados
        /// </summary>
        public MDFERetorno ConsultarMDFeNaoEncerrado(String cnpj)
        {
            // Delegates to the private query. Entries from it are added to the shared field's
            // Xmls.
            return GetConsultaNaoEncerrado(cnpj);
        }

        /// <summary>
        /// Cancelar o MDF-e        
        /// </summary>
        public MDFERetorno Cancelar(MDFEEventoCancelar cancelar)
        {
            // Cancel, close and driver inclusion all resolve the same MDFeRecepcaoEvento
            // operation. They differ only in the transmitter object that builds and sends the
            // event.
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeRecepcaoEvento);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeRecepcao = webService.GetWebService(wsdlAndWebservice);
            // The cancel event is built and sent by TransmitirEventoCancelar, which returns its
            // own MDFERetorno.
            return new TransmitirEventoCancelar(mdfeRecepcao, da, Certificado, Ambiente).Cancelar(cancelar);
        }

        /// <summary>
        /// Encerrar o MDF-e
        /// </summary>
        public MDFERetorno Encerrar(MDFEEventoEncerrar encerrar)
        {
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeRecepcaoEvento);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeRecepcao = webService.GetWebService(wsdlAndWebservice);
            // The close event is built and sent by TransmitirEventoEncerrar.
            return new TransmitirEventoEncerrar(mdfeRecepcao, da, Certificado, Ambiente).Encerrar(encerrar);
        }

        /// <summary>
        /// Incluir Condutores no MDF-e
        /// </summary>
        public MDFERetorno IncluirCondutor(MDFEEventoIncluirCondutor incluir)
        {
            var wsdlAndWebservice = WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeRecepcaoEvento);
            var webService = new WebServiceMDFe(Certificado, da);
            var mdfeRecepcao = webService.GetWebService(wsdlAndWebservice);
            // The driver-inclusion event is built and sent by TransmitirEventoIncluir.
            return new TransmitirEventoIncluir(mdfeRecepcao, da, Certificado, Ambiente).Incluir(incluir);
        }
        #endregion
    }
}
