#region BIBLIOTECAS
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interfaces;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using System.Security.Cryptography.Xml;
using Mivorio.PequenasEmpresas.Utilitarios.Resources.Class.Certificados;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Eventos;
using Mivorio.PequenasEmpresas.Utilitarios.Resources.Enums.Certificados;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Eventos;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
#endregion

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    /// <summary>
    /// Classe que controla os eventos CTE
    /// </summary>
    public class TCTETransmitirEvento : DocumentoEletronico
    {
        /// <summary>
        /// Inicia uma nova instancia da classe
        /// </summary>
        /// <param name="uf">Unidade federativa</param>
        /// <param name="certificado">Certificado digital</param>
        /// <param name="ambiente">Instância do ambiente</param>
        public TCTETransmitirEvento(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
        }

        #region CTeEvento
        /// <summary>
        /// Retorna um objeto criado com base no evento informado
        /// </summary>
        /// <param name="cteEvento">Evento</param>
        /// <returns></returns>
        private TEvento CTeEvento(CTEEvento cteEvento)
        {
            TEvento evento = new TEvento();
            evento.infEvento = new TEventoInfEvento();

            evento.versao = "2.00";

            // The Id is both the element's identifier and the target of the signature reference
            // ("#" + Id). It joins the event type, the access key and the sequence number with no
            // separators, so each part must already have its fixed width for the Id to keep the
            // length the schema expects.
            evento.infEvento.Id = "ID" + cteEvento.TipoEvento + cteEvento.ChaveCTE + cteEvento.Sequencial;
            evento.infEvento.chCTe = cteEvento.ChaveCTE;
            evento.infEvento.CNPJ = cteEvento.CNPJ;
            // The issuing body is resolved from the enum member that carries cteEvento.Orgao.
            evento.infEvento.cOrgao = ReflectionUtils.GetEnumMemberWithMember<TCOrgaoIBGE>(cteEvento.Orgao);
            // The time is written without a time zone offset, using the event's local value.
            evento.infEvento.dhEvento = cteEvento.DataHoraEvento.ToString("yyyy-MM-ddTHH:mm:ss");
            // Production maps to TAmb.Item1; every other environment maps to Item2.
            evento.infEvento.tpAmb = (Ambiente == Ambiente.Producao) ? TAmb.Item1 : TAmb.Item2;
            evento.infEvento.tpEvento = cteEvento.TipoEvento.ToString();
            evento.infEvento.nSeqEvento = cteEvento.Sequencial.ToString();
            // The detail is built before the signature so that it is included in the signed
            // content.
            evento.infEvento.detEvento = detEvento(cteEvento);

            // The signature is computed over the event as serialized at this point, so every
            // infEvento field must already be set. Changing any of them after this line leaves a
            // signature that no longer matches the document sent.
            evento.Signature = GetSignature(XmlUtils.SerializarToXmlDocument(evento, true), evento.infEvento.Id, Certificado);                

            return evento;
        }
        #endregion

        #region detEvento
        /// <summary>
        /// Retorna um objeto com as informações referente ao detalhe deste evento
        /// </summary>
        /// <param name="cteEvento"></param>
        /// <returns></returns>
        private TEventoInfEventoDetEvento detEvento(CTEEvento cteEvento)
        {
            TEventoInfEventoDetEvento retorno = new TEventoInfEventoDetEvento();

            // The detail version is kept equal to the event version set on the outer element.
            retorno.versaoEvento = "2.00";
            retorno.Any = GetInformacoesEvento(cteEvento);

            return retorno;
        }
        #endregion

        #region GetInformacoesEvento
        /// <summary>
        /// Retorna um xml com as informações do evento atual em questão identificado pelo n evento informado
        /// </summary>
        /// <param name="cteEvento">Evento</param>
        /// <returns></returns>
        private XmlElement GetInformacoesEvento(CTEEvento cteEvento)
        {
            // Only the first non-null detail is used, checked in this order: cancellation, then
            // correction letter, then multimodal. If all three are null the event is sent with no
            // detail element.
            if (cteEvento.DetalheEvento.EventoCancelamento != null)
                return GetDetalheCancelamento(cteEvento);
            else if (cteEvento.DetalheEvento.EventoCartaCorrecao != null)
                return GetDatalheCartaCorreacao(cteEvento);
                else if (cteEvento.DetalheEvento.EventoMultimodal != null)
                return GetDetalhesMultiModal(cteEvento);

            else
                return null;
        }
        #endregion

        #region GetDatalheCartaCorreacao
        /// <summary>
        /// Retorna detalhes xml referente a struct
        /// </summary>
        /// <param name="cteEvento"></param>
        /// <returns></returns>
        private XmlElement GetDatalheCartaCorreacao(CTEEvento cteEvento)
        {
            evCCeCTe infEvento = new evCCeCTe();
            List<evCCeCTeInfCorrecao> lsInfEvento = new List<evCCeCTeInfCorrecao>();
           
            // Each correction becomes its own infCorrecao entry, kept in the order given. If the
            // list is empty, the array is empty too.
            foreach (EventoCartaCorrecao item in cteEvento.DetalheEvento.EventoCartaCorrecao)
            {
                evCCeCTeInfCorrecao evento = new evCCeCTeInfCorrecao() { campoAlterado = item.CampoAlterado , grupoAlterado = item.GrupoAlterado, valorAlterado = item.ValorAlterado };
                lsInfEvento.Add(evento);
            }

            infEvento.infCorrecao = lsInfEvento.ToArray();
            infEvento.descEvento = evCCeCTeDescEvento.CartadeCorrecao;
            // The conditions-of-use text is a fixed enum value that the schema requires, so it is
            // never taken from the input.
            infEvento.xCondUso = evCCeCTeXCondUso.ACartadeCorrecaoedisciplinadapeloArt58BdoCONVENIOSINIEF0689FicapermitidaautilizacaodecartadecorrecaopararegularizacaodeerroocorridonaemissaodedocumentosfiscaisrelativosaprestacaodeservicodetransportedesdequeoerronaoestejarelacionadocomIasvariaveisquedeterminamovalordoimpostotaiscomobasedecalculoaliquotadiferencadeprecoquantidadevalordaprestacaoIIacorrecaodedadoscadastraisqueimpliquemudancadoemitentetomadorremetenteoudodestinatarioIIIadatadeemissaooudesaida;

            return XmlUtils.SerializarToXmlDocument(infEvento, true).DocumentElement;
        }
        #endregion
        #region GetDetalheCancelamento
        /// <summary>
        /// Retorna detalhes xml referente a struct
        /// </summary>
        /// <param name="cteEvento"></param>
        /// <returns></returns>
        private XmlElement GetDetalheCancelamento(CTEEvento cteEvento)
        {
            // Builds the cancellation detail from the protocol number being cancelled and the
            // justification given.
            return XmlUtils.SerializarToXmlDocument(new evCancCTe() { nProt = cteEvento.DetalheEvento.EventoCancelamento.NumeroProtocolo, xJust = cteEvento.DetalheEvento.EventoCancelamento.Justificativa, descEvento =  evCancCTeDescEvento.Cancelamento}, true).DocumentElement;
        }
        #endregion

        #region GetDetalhesMultiModal

        /// <summary>
        /// Detalhes MultiModal
        /// </summary>
        /// <param name="cteEvento"></param>
        /// <returns></returns>
        private XmlElement GetDetalhesMultiModal(CTEEvento cteEvento)
        {
            // Builds the multimodal detail from the access key and the registration information.
            return XmlUtils.SerializarToXmlDocument(new EventoMultimodal() { ChavedeAcesso = cteEvento.DetalheEvento.EventoMultimodal.ChavedeAcesso, InformacoesRegistro = cteEvento.DetalheEvento.EventoMultimodal.InformacoesRegistro}, true).DocumentElement;
        }
        /// <summary>
        /// Retorna os dados devidamente preenchido para assinatura do evento
        /// </summary>
        /// <param name="xmlAssinar">Xml com as informações do evento a ser assinado</param>
        /// <param name="idRefence">O ID do evento a ser assinado</param>
        /// <param name="certificadoDigital">O certificado que será usado para assinar o evento</param>
        /// <returns>Um objeto SignatureType que possui os elementos da assinatura</returns>
        private SignatureType GetSignature(XmlDocument xmlAssinar, String idRefence, X509Certificate2 certificadoDigital)
        {
            SignedXml signedXml = new SignedXml(xmlAssinar);
            signedXml.SigningKey = certificadoDigital.PrivateKey;

            // The reference points to the element whose Id attribute equals idRefence. The
            // enveloped transform drops the Signature element itself from the digest, so the
            // signature can later be placed inside the signed document without invalidating it.
            Reference reference = new Reference("#" + idRefence);
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            // Canonical XML (C14N) normalises whitespace and attribute order before hashing. The
            // receiver must canonicalise the same way, so swapping this transform breaks
            // verification.
            reference.AddTransform(new XmlDsigC14NTransform());

            KeyInfo keyInfo = new KeyInfo();
            // The full X509 certificate goes into KeyInfo so the receiver can check the signature
            // without holding the public key beforehand.
            keyInfo.AddClause(new KeyInfoX509Data(certificadoDigital));

            signedXml.AddReference(reference);
            signedXml.KeyInfo = keyInfo;

            signedXml.ComputeSignature();

            // The generated Signature element is turned back into the typed SignatureType so it
            // can be assigned to the event object and serialized with it.
            return (SignatureType)XmlUtils.Deserializar(signedXml.GetXml().OuterXml, typeof(SignatureType));
        }


        #endregion


        /// <summary>
        /// Transmite envio do evento atual
        /// </summary>
        /// <param name="cteEvento">Evento cte</param>
        /// <returns></returns>
        public CTERetorno TransmitirEvento(CTEEvento cteEvento)
        {
            // A new service object is created with this instance's state, certificate and
            // environment, and the event is signed before it is sent.
            return new CTEServicos(da, Certificado, Ambiente).EnviarDadosSEFAZ(CTeEvento(cteEvento));
        }




    }
}
