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
    /// Classe que representa a funcionalidade do processo de envio de Evento de Encerramento do MDF-e.
    /// </summary>
    public class TransmitirEventoEncerrar : DocumentoEletronico
    {
        /// <summary>
        /// WebService do MDF-e.
        /// </summary>
        IWebService webService;

        /// <summary>
        /// Classe que armazena os retornos do processo de envio de Evento de Encerramento.
        /// </summary>
        MDFERetorno mdfeRetorno = new MDFERetorno();

        /// <summary>
        /// Construtor da classe de envio de Evento de Encerramento do MDF-e.
        /// </summary>
        /// <param name="webService">WebService do MDF-e.</param>
        /// <param name="uf">UF do emissor.</param>
        /// <param name="certificado">Certificado da empresa.</param>
        /// <param name="ambiente">Tipo de Ambiente do Emissor.</param>
        public TransmitirEventoEncerrar(IWebService webService, UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente) 
            : base(uf, certificado, ambiente)
        {
            // The service is supplied by the caller; this class never builds it, so the caller
            // picks the endpoint that receives the event.
            this.webService = webService;
        }

        /// <summary>
        /// Função de retorno do Evento de encerramento.
        /// </summary>
        void GetReturnEvento()
        {
            // Sends the event XML stored under key 8 and deserializes the reply; the reply stays
            // null-unchecked, so a missing infEvento throws here.
            TRetEvento r = XmlUtils.Deserializar<TRetEvento>(this.webService.ExecuteMethod<XmlNode>("mdfeRecepcaoEvento", this.mdfeRetorno.Xmls[8]).OuterXml);
            // The authority's status code and reason are added as one message, so Mensagens is
            // never empty after a send.
            mdfeRetorno.Mensagens.Add(r.infEvento.cStat + "-" + r.infEvento.xMotivo);
            // Key 9 holds the reply; Add throws on a second call with the same instance because
            // key 9 already exists.
            mdfeRetorno.Xmls.Add(9, XmlUtils.SerializarToXmlDocument(r, true));
        }

        /// <summary>
        /// Processo de validação dos Dados do Evento de Encerramento.
        /// </summary>
        /// <param name="encerrar">Dados do Evento de Encerramento.</param>
        void IsValidDataEncerrar(MDFEEventoEncerrar encerrar)
        {
            // A DateTime and an enum always render text, so these two checks never add a message,
            // not even for an unset date.
            if (String.IsNullOrWhiteSpace(encerrar.Encerramento.ToString())) mdfeRetorno.Mensagens.Add("Data de Encerramento é obrigatória.");
            if (String.IsNullOrWhiteSpace(encerrar.Protocolo) || encerrar.Protocolo.Length > 15) mdfeRetorno.Mensagens.Add("Protocolo não pode ser em branco e deve conter no máximo 15 caracteres.");
            if (String.IsNullOrWhiteSpace(encerrar.Uf.ToString())) mdfeRetorno.Mensagens.Add("UF de Encerramento é obrigatório.");
            if (String.IsNullOrWhiteSpace(encerrar.MunicipioCodigo)) mdfeRetorno.Mensagens.Add("Código do Município de Encerramento é obrigatório.");
        }

        /// <summary>
        /// Processo de transmissão do Evento de Encerramento.
        /// </summary>
        /// <param name="encerrar">Evento de Encerramento a ser processado.</param>
        /// <returns>Retorna classe de retorno com os dados dos resultados do processamento do Evento de Encerramento.</returns>
        public MDFERetorno Encerrar(MDFEEventoEncerrar encerrar)
        {
            // The XML is generated before validation and stored under key 8, so it comes back even
            // when validation fails.
            XmlTransmitirMDFeEvento xml = new XmlTransmitirMDFeEvento(Ambiente, "1.00", encerrar, Certificado, da);
            mdfeRetorno.Xmls.Add(8, xml.GetXmlTransmitir());

            IsValidDataEncerrar(encerrar);

            // Only validation messages exist here, so any failed rule prevents the send.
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
