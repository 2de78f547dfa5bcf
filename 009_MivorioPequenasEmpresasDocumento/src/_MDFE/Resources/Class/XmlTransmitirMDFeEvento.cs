/*
 * Builds the signed XML for an event on an existing document. GetXmlTransmitir fills a TEvento's
 * infEvento from the constructor's object, derives the Id from type, key and sequence, signs with
 * the certificate using that Id, then serializes. The detEvento payload follows the object's
 * runtime type: MDFEEventoCancelar, MDFEEventoEncerrar, or otherwise MDFEEventoIncluirCondutor.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Static;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System;
using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{

    public class XmlTransmitirMDFeEvento
    {
        /// <summary>
        /// These constructor inputs are kept as given. Each GetXmlTransmitir call rebuilds the
        /// event from them, and only dhEvento is taken fresh.
        /// </summary>
        private Ambiente ambiente;
        private string versaoLayout;
        private object mdfeObject;
        private X509Certificate2 certificadoDigital;
        private UnidadeFederativa unidadeFederativa;

        /// <summary>
        /// mdfeObject must be an Abstract.Evento and also one of the three event classes, because
        /// it is cast to both. Any other type throws InvalidCastException when the event is built,
        /// not here.
        /// </summary>
        public XmlTransmitirMDFeEvento(Ambiente ambiente, string versaoLayout, object mdfeObject, X509Certificate2 certificadoDigital, UnidadeFederativa unidadeFederativa)
        {
            this.ambiente = ambiente;
            this.versaoLayout = versaoLayout;
            this.mdfeObject = mdfeObject;
            this.certificadoDigital = certificadoDigital;
            this.unidadeFederativa = unidadeFederativa;
        }

        /// <summary>
        /// Runs the whole build on every call and returns the root element of the serialized,
        /// signed TEvento.
        /// </summary>
        public XmlNode GetXmlTransmitir()
            => XmlUtils.SerializarToXmlDocument(CreateXmlEvento(), true).DocumentElement;
        
        private TEvento CreateXmlEvento()
        {
            TEvento eventoMDFe = new TEvento();

            eventoMDFe.versao = versaoLayout;

            eventoMDFe.infEvento = GetEventoInf((Abstract.Evento)mdfeObject);
            // The Id needs the filled infEvento, since it reads tpEvento, chMDFe and nSeqEvento
            // from it. It must also exist before signing, which receives it as the reference.
            eventoMDFe.infEvento.Id = GetId(eventoMDFe.infEvento.tpEvento, eventoMDFe.infEvento.chMDFe, eventoMDFe.infEvento.nSeqEvento);
            eventoMDFe.Signature = XmlUtils.GetSignature<SignatureType>(eventoMDFe, eventoMDFe.infEvento.Id, certificadoDigital);
            return eventoMDFe;
        }

        private TEventoInfEvento GetEventoInf(Abstract.Evento evento)
        {
            int tipoEvento = (int)evento.EventoTipo;

            // cOrgao comes from the integer value of unidadeFederativa, and tpAmb is Item1 for
            // Producao and Item2 otherwise. nSeqEvento is always "1", and dhEvento is local time
            // with no offset. Any gets the root element of the payload picked by mdfeObject's
            // type.
            TEventoInfEvento infEvento = new TEventoInfEvento
            {
                cOrgao = ReflectionUtils.GetEnumMemberWithMember<TCOrgaoIBGE>((int)unidadeFederativa),
                tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                CNPJ = evento.Cnpj,
                chMDFe = evento.Chave,

                dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"),
                tpEvento = tipoEvento.ToString(),
                nSeqEvento = "1",
                detEvento = new TEventoInfEventoDetEvento
                {
                    versaoEvento = versaoLayout,                    
                    Any = mdfeObject is MDFEEventoCancelar ? XmlUtils.SerializarToXmlDocument(GetMDFeCancelamento((MDFEEventoCancelar)mdfeObject), true).DocumentElement :
                          (mdfeObject is MDFEEventoEncerrar ? XmlUtils.SerializarToXmlDocument(GetMDFeEncerramento((MDFEEventoEncerrar)mdfeObject), true).DocumentElement :
                          XmlUtils.SerializarToXmlDocument(GetMDFeInclusao((MDFEEventoIncluirCondutor)mdfeObject), true).DocumentElement)
                }
            };

            return infEvento;
        }

        /// <summary>
        /// Joins "ID", the event type, the key and the SetZerosEsquerda(2) form of the sequence,
        /// with no separators.
        /// </summary>
        private string GetId(string evento, string chave, string sequencia)
            => "ID" + evento + chave + sequencia.SetZerosEsquerda(2);

        /// <summary>
        /// Copies Protocolo into nProt and Justificativa into xJust under the fixed Cancelamento
        /// description.
        /// </summary>
        private evCancMDFe GetMDFeCancelamento(MDFEEventoCancelar mdfeCanc)
            => new evCancMDFe
            {
                descEvento = evCancMDFeDescEvento.Cancelamento,
                nProt = mdfeCanc.Protocolo,
                xJust = mdfeCanc.Justificativa
            };

        /// <summary>
        /// Close payload; dtEnc carries the date only, without a time part.
        /// </summary>
        private evEncMDFe GetMDFeEncerramento(MDFEEventoEncerrar mdfeEnce)
            => new evEncMDFe
            {
                descEvento = evEncMDFeDescEvento.Encerramento,
                nProt = mdfeEnce.Protocolo,
                dtEnc = mdfeEnce.Encerramento.ToString("yyyy-MM-dd"),
                cUF = (TCodUfIBGE)mdfeEnce.Uf,
                cMun = mdfeEnce.MunicipioCodigo.ToString()
            };

        /// <summary>
        /// Wraps the single condutor from GetCondutor under the fixed InclusaoCondutor description.
        /// </summary>
        private evIncCondutorMDFe GetMDFeInclusao(MDFEEventoIncluirCondutor mdfeIncl)
            => new evIncCondutorMDFe
            {
                descEvento = evIncCondutorMDFeDescEvento.InclusaoCondutor,
                condutor = GetCondutor(mdfeIncl.Condutor)
            };

        /// <summary>
        /// Copies only Nome and CPF; a null Condutor throws NullReferenceException here.
        /// </summary>
        private static evIncCondutorMDFeCondutor GetCondutor(Condutor condutor)
            => new evIncCondutorMDFeCondutor { xNome = condutor.Nome, CPF = condutor.CPF };
    }
}
