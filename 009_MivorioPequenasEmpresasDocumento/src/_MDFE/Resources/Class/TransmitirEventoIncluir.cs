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
    /// Classe que representa a funcionalidade do processo de envio de Evento de incluir do MDF-e.
    /// </summary>
    public class TransmitirEventoIncluir : DocumentoEletronico
    {
        /// <summary>
        /// WebService do MDF-e.
        /// </summary>
        IWebService webService;

        /// <summary>
        /// Classe que armazena os retornos do processo de envio de Evento de incluir.
        /// </summary>
        MDFERetorno mdfeRetorno = new MDFERetorno();

        /// <summary>
        /// Construtor da classe de envio de Evento de incluir do MDF-e.
        /// </summary>
        /// <param name="webService">WebService do MDF-e.</param>
        /// <param name="uf">UF do emissor.</param>
        /// <param name="certificado">Certificado da empresa.</param>
        /// <param name="ambiente">Tipo de Ambiente do Emissor.</param>
        public TransmitirEventoIncluir(IWebService webService, UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
            // The service is supplied by the caller; this class never builds it, so the caller
            // picks the endpoint that receives the event.
            this.webService = webService;
        }

        /// <summary>
        /// Função de retorno do Evento de incluir.
        /// </summary>
        void GetReturnEvento()
        {
            // Sends the event XML stored under key 8 and deserializes the reply; infEvento is not
            // checked for null.
            TRetEvento r = XmlUtils.Deserializar<TRetEvento>(this.webService.ExecuteMethod<XmlNode>("mdfeRecepcaoEvento", mdfeRetorno.Xmls[8]).OuterXml);
            // The authority's status code and reason become one "cStat-xMotivo" message, so a
            // success also leaves a message.
            mdfeRetorno.Mensagens.Add(r.infEvento.cStat + "-" + r.infEvento.xMotivo);
            // Key 9 holds the reply; reusing the instance makes this Add throw on the existing
            // key.
            mdfeRetorno.Xmls.Add(9, XmlUtils.SerializarToXmlDocument(r, true));
        }

        /// <summary>
        /// Processo de validação dos Dados do Evento de incluir.
        /// </summary>
        /// <param name="incluir">Dados do Evento de Incluir.</param>
        void IsValidDataIncluir(MDFEEventoIncluirCondutor incluir)
        {
            // The early return skips the name and CPF checks, which would otherwise dereference a
            // null driver.
            if (incluir.Condutor == null)
            {
                mdfeRetorno.Mensagens.Add("Informações do Condutor são obrigatórias.");
                return;
            }
            if (incluir.Condutor.Nome.Length < 2 || incluir.Condutor.Nome.Length > 60) mdfeRetorno.Mensagens.Add("Nome do Condutor deve conter entre 2 e 60 caracteres.");
            // Only the length is checked, so eleven characters of any kind pass.
            if (incluir.Condutor.CPF.Length != 11) mdfeRetorno.Mensagens.Add("CPF do Condutor inválido.");
        }

        /// <summary>
        /// Processo de transmissão do Evento de incluir.
        /// </summary>
        /// <param name="incluir">Evento de incluir a ser processado.</param>
        /// <returns>Retorna classe de retorno com os dados dos resultados do processamento do Evento de incluir.</returns>
        public MDFERetorno Incluir(MDFEEventoIncluirCondutor incluir)
        {
            XmlTransmitirMDFeEvento xml = new XmlTransmitirMDFeEvento(Ambiente, "1.00", incluir, Certificado, da);
            // The XML is built before validation, so the generator receives the driver data even
            // when it is null.
            mdfeRetorno.Xmls.Add(8, xml.GetXmlTransmitir());

            IsValidDataIncluir(incluir);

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
