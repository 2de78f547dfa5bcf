using System;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe que representa a funcionalidade do processo de envio de Evento de Cancelamento do MDF-e.
    /// </summary>
    public class TransmitirEventoCancelar : DocumentoEletronico
    {
        /// <summary>
        /// WebService do MDF-e.
        /// </summary>
        IWebService webService;

        /// <summary>
        /// Classe que armazena os retornos do processo de envio de Evento de Cancelamento.
        /// </summary>
        MDFERetorno mdfeRetorno = new MDFERetorno();

        /// <summary>
        /// Construtor da classe de envio de Evento de Cancelamento do MDF-e.
        /// </summary>
        /// <param name="webService">WebService do MDF-e.</param>
        /// <param name="uf">UF do emissor.</param>
        /// <param name="certificado">Certificado da empresa.</param>
        /// <param name="ambiente">Tipo de Ambiente do Emissor.</param>
        public TransmitirEventoCancelar(IWebService webService, UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
            // The service is supplied by the caller; this class never builds it, so the caller
            // picks the endpoint that receives the event.
            this.webService = webService;
        }

        /// <summary>
        /// Função de retorno do Evento de Cancelamento.
        /// </summary>
        void GetReturnEvento()
        {
            // Sends the event XML stored under key 8 and deserializes the reply; the reply stays
            // null-unchecked, so a missing infEvento throws here.
            TRetEvento r = XmlUtils.Deserializar<TRetEvento>(this.webService.ExecuteMethod<XmlNode>("mdfeRecepcaoEvento", mdfeRetorno.Xmls[8]).OuterXml);
            // The status code and reason are added as one "cStat-xMotivo" message, so callers read
            // the authority's answer from Mensagens even on success.
            mdfeRetorno.Mensagens.Add(r.infEvento.cStat + "-" + r.infEvento.xMotivo);
            // Key 9 holds the reply; Add throws if the same instance already stored a key 9, so
            // each instance serves one call.
            mdfeRetorno.Xmls.Add(9, XmlUtils.SerializarToXmlDocument(r, true));
        }

        /// <summary>
        /// Processo de validação dos Dados do Evento de Cancelamento.
        /// </summary>
        /// <param name="cancelar">Dados do Evento de Cancelamento.</param>
        void IsValidDataCancel(MDFEEventoCancelar cancelar)
        {
            // Protocol must be non-blank and at most 15 characters; every failed rule adds one
            // message and none stops the others.
            if (String.IsNullOrWhiteSpace(cancelar.Protocolo) || cancelar.Protocolo.Length > 15) mdfeRetorno.Mensagens.Add("Protocolo não pode ser em branco e deve conter no máximo 15 caracteres.");
            if (String.IsNullOrWhiteSpace(cancelar.Justificativa) || cancelar.Justificativa.Length > 255) mdfeRetorno.Mensagens.Add("Justificativa não pode ser em branca e deve conter no máximo 255 caracteres.");
        }

        /// <summary>
        /// Processo de transmissão do Evento de Cancelamento.
        /// </summary>
        /// <param name="cancelar">Evento de Cancelamento a ser processado.</param>
        /// <returns>Retorna classe de retorno com os dados dos resultados do processamento do Evento de Cancelamento.</returns>
        public MDFERetorno Cancelar(MDFEEventoCancelar cancelar)
        {
            //Geração do Xml
            XmlTransmitirMDFeEvento xml = new XmlTransmitirMDFeEvento(Ambiente, "1.00", cancelar, Certificado, da);
            // The XML is built and stored under key 8 before validation, so even a rejected
            // request returns the generated XML to the caller.
            mdfeRetorno.Xmls.Add(8, xml.GetXmlTransmitir());

            //Validação dos dados do cancelar
            IsValidDataCancel(cancelar);

            // Any message at this point came from validation, so the event is never sent while a
            // rule fails.
            if (mdfeRetorno.Mensagens.Count > 0) return mdfeRetorno;
            else
            {
                //Envio e retorno da transmissão
                GetReturnEvento();

                //Retorno
                return mdfeRetorno;
            }
        }
    }
}
