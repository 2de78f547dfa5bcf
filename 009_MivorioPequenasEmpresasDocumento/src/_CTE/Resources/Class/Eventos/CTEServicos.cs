#region Bibliotecas
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utilitarios.Resources.Class.Certificados;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.Utilitarios.Resources.Enums.Certificados;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interfaces;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
#endregion
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    /// <summary>
    /// Serviços referentes ao CTE
    /// </summary>
    public class CTEServicos : DocumentoEletronico
    {
        /// <summary>
        /// Inicia uma nova instância da classe
        /// </summary>
        /// <param name="uf">Unidade federativa responsavel</param>
        /// <param name="certificado">Certificado digital</param>
        /// <param name="ambiente">Ambiente</param>
        public CTEServicos(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {

        }

        #region GetWebService 
        /// <summary>
        /// Retorna um webservice inicializado, pronto para ser usado
        /// </summary>
        /// <param name="wsdl">Wsdl do serviço</param>
        /// <returns></returns>
        private WebService GetWebService(Wsdl wsdl)
        {
            String linkWSDL = wsdl.Url;
            String serviceName = wsdl.ServiceName;
            WebService ws = new WebService(linkWSDL, serviceName, Certificado);

            // The header type is taken by reflection from the proxy's cteCabecMsgValue property,
            // so this works with whichever proxy class the WSDL produced. A proxy without that
            // property makes GetProperty return null and this line throws.
            Object cteCabecMsgValue = Activator.CreateInstance(ws.WebServiceInstance.GetType().GetProperty("cteCabecMsgValue").PropertyType);

            // cUF must be the numeric state code, so the enum is cast to its integer value before
            // converting it to text.
            cteCabecMsgValue.GetType().GetProperty("cUF").SetValue(cteCabecMsgValue, ((Int32)da).ToString(), null);
            // The header's data version has to match the version of the message body; the bodies
            // built in this program also use "2.00".
            cteCabecMsgValue.GetType().GetProperty("versaoDados").SetValue(cteCabecMsgValue, "2.00", null);

            // The header is set on the proxy before it is returned, so every call made through
            // this instance carries it.
            ws.WebServiceInstance.GetType().GetProperty("cteCabecMsgValue").SetValue(ws.WebServiceInstance, cteCabecMsgValue, null);

            return ws;

        }
        #endregion

        #region GetCTERetorno
        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retConsReciCTe">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetConsReciCTe retConsReciCTe)
        {
            CTERetorno retorno = new CTERetorno();
            retorno.Mensagens.Add(retConsReciCTe.cStat + " - " + retConsReciCTe.xMotivo);
            // The batch's own status comes first, then one message per CT-e in the batch.
            foreach (TProtCTe item in retConsReciCTe.protCTe)
            {
                retorno.Mensagens.Add(item.infProt.cStat + " - " + item.infProt.xMotivo);
                // Only CT-e with status "100" get their protocol number collected. Any other
                // status adds only its message, so Protocolos can be shorter than the number of
                // CT-e, or empty.
                if (item.infProt.cStat == "100")
                    retorno.Protocolos.Add(item.infProt.nProt);
            }

            return retorno;
        }

        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retEnviCTe">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetEnviCTe retEnviCTe)
        {
            CTERetorno retorno = new CTERetorno();

            retorno.Mensagens.Add(retEnviCTe.cStat + " - " + retEnviCTe.xMotivo);
            // For a batch submission the receipt number goes into Protocolos. That number is what
            // the batch receipt query later needs, not an authorisation protocol.
            retorno.Protocolos.Add(retEnviCTe.infRec.nRec);

            return retorno;
        }
        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retConsSitCTe">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetConsSitCTe retConsSitCTe)
        {
            CTERetorno retorno = new CTERetorno();

            // Only the overall status and reason are kept; no other content of the reply is
            // copied.
            retorno.Mensagens.Add(retConsSitCTe.cStat + " - " + retConsSitCTe.xMotivo);

            return retorno;
        }
        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retConsStatServ">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetConsStatServ retConsStatServ)
        {
            CTERetorno retorno = new CTERetorno();

            // Only the service status code and reason are kept.
            retorno.Mensagens.Add(retConsStatServ.cStat + " - " + retConsStatServ.xMotivo);

            return retorno;
        }
        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retEvento">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetEvento retEvento)
        {
            CTERetorno retorno = new CTERetorno();

            // The status comes from infEvento inside the reply, not from its root.
            retorno.Mensagens.Add(retEvento.infEvento.cStat + " - " + retEvento.infEvento.xMotivo);

            return retorno;
        }
        /// <summary>
        /// Retorna um objeto com os retornos dos webservices
        /// </summary>
        /// <param name="retinut">Objeto de retorno</param>
        /// <returns></returns>
        private CTERetorno GetCTERetorno(TRetInutCTe retinut)
        {
            CTERetorno retorno = new CTERetorno();

            // The status comes from infInut inside the reply, not from its root.
            retorno.Mensagens.Add(retinut.infInut.cStat + " - " + retinut.infInut.xMotivo);

            return retorno;
        }

        #endregion

        #region GetEnvioCTe
        /// <summary>
        /// Retorna o xml de um objeto TEnviCTe
        /// </summary>
        /// <param name="cte">cte a ser enviada</param>
        /// <returns></returns>
        private XmlNode GetEnvioCte(TCTe cte)
        {
            TEnviCTe envio = new TEnviCTe();
            envio.versao = "2.00";
            // The batch id reuses the CT-e's numeric code cCT, so sending the same CT-e twice
            // produces the same batch id.
            envio.idLote = cte.infCte.ide.cCT;
            List<TCTe> lsCTe = new List<TCTe>();
            lsCTe.Add(cte);
            // The batch always holds exactly this one CT-e.
            envio.CTe = lsCTe.ToArray();

            // Only the root element is passed, because the web method takes an XmlNode rather than
            // a whole document.
            return XmlUtils.SerializarToXmlDocument(envio, true).DocumentElement;
        }
        #endregion

        /// <summary>
        /// Envia informações para a SEFAZ
        /// </summary>
        /// <param name="cte"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TCTe cte)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.Transmitir);
            //Envio de informaçõe e retorno do mesmo

            return GetCTERetorno(XmlUtils.Deserializar<TRetEnviCTe>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteRecepcaoLote", GetEnvioCte(cte)).OuterXml));

        }
        /// <summary>
        /// Envia informações para a SEFAZ
        /// </summary>
        /// <param name="consReciCTe"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TConsReciCTe consReciCTe)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.RetornoTransmitir);
            //Envio de informaçõe e retorno do mesmo


            return GetCTERetorno(XmlUtils.Deserializar<TRetConsReciCTe>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteRetRecepcao", XmlUtils.SerializarToXmlDocument(consReciCTe, true).DocumentElement).OuterXml));
        }
        /// <summary>
        /// Envia informações para a SEFAZ
        /// </summary>
        /// <param name="consSitCTe"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TConsSitCTe consSitCTe)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.ConsultarProtocolo);
            //Envio de informaçõe e retorno do mesmo


            return GetCTERetorno(XmlUtils.Deserializar<TRetConsSitCTe>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteConsultaCT", XmlUtils.SerializarToXmlDocument(consSitCTe, true).DocumentElement).OuterXml));
        }
        /// <summary>
        /// Envia informações para a SEFAZA
        /// </summary>
        /// <param name="consStatServ"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TConsStatServ consStatServ)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.ConsultarStatusServico);
            //Envio de informaçõe e retorno do mesmo


            return GetCTERetorno(XmlUtils.Deserializar<TRetConsStatServ>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteStatusServicoCT", XmlUtils.SerializarToXmlDocument(consStatServ, true).DocumentElement).OuterXml));

        }
        /// <summary>
        /// Envia informações para a SEFAZA
        /// </summary>
        /// <param name="evento"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TEvento evento)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.Evento);
            //Envio de informaçõe e retorno do mesmo


            return GetCTERetorno(XmlUtils.Deserializar<TRetEvento>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteRecepcaoEvento", XmlUtils.SerializarToXmlDocument(evento, true).DocumentElement).OuterXml));

        }

        /// <summary>
        /// Envia informações para a SEFAZA
        /// </summary>
        /// <param name="inut"></param>
        /// <returns></returns>
        public CTERetorno EnviarDadosSEFAZ(TInutCTe inut)
        {
            //Pegar wsdl da classe responsavel
            Wsdl wsdl = Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static.WsdlService.GetWsdlOrService(Ambiente.Homologacao, da, Operacoes.Inutilizar);
            //Envio de informaçõe e retorno do mesmo


            return GetCTERetorno(XmlUtils.Deserializar<TRetInutCTe>(GetWebService(wsdl).ExecuteMethod<XmlNode>("cteInutilizacaoCT", XmlUtils.SerializarToXmlDocument(inut, true).DocumentElement).OuterXml));
        }
    }
}
