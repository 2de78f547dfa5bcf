/*
 * Builds the XML requests that send, query and cancel a service invoice through one municipal web
 * service, and turns the service's replies into a protocol number and a message dictionary. The
 * base class gets the service and method names from InitializeParameters, asks the
 * GetWebMethodParams overrides for each call's arguments, and hands the raw reply to
 * GetReturnTrasmitir and GetNFSERetorno. NFSETransmitir is shared state: every request builder
 * reads the provider data from it, and a protocol parsed from a reply is stored back on it. The
 * Xml field carries either the last request built or an unparsed reply into the returned
 * NFSERetorno.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue
{
    internal sealed class NotaAgiliBlue : NotaEletronicaServico
    {
        public NotaAgiliBlue(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Sends a batch of exactly one RPS, so QuantidadeRps is fixed at 1. The batch number is
        /// derived from the same Serie and Numero that identify the RPS.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var dados = new EnviarLoteRpsEnvio
                        {
                            LoteRps = new tcLoteRps { QuantidadeRps = 1, NumeroLote = NFSETransmitir.Serie + NFSETransmitir.Numero, IdentificacaoPrestador = GetIdentificacaoPrestador(), ListaRps = GetListaRps() }
                        };

            // Runs on the full object tree before GetXml, so its changes reach the serialized
            // request.
            SetSpecifiedProperty(dados);

            // The request is also kept in Xml so that GetNFSERetorno can return it later.
            Xml = GetXml(dados, new[] { Properties.Resources.Agili_nfse, Properties.Resources.Agili_xmldsig_core_schema20020212 });

            return Xml;
        }

        /// <summary>
        /// A one-element array that matches the single-RPS batch. The service totals are copied
        /// from NFSETransmitir.Servico, and the CNAE code is sent as text.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new[]
                   {
                       new tcDeclaracaoPrestacaoServico
                       {
						   Aliquota = NFSETransmitir.Servico.Aliquota,
						   ValorCofins = NFSETransmitir.Servico.ValorCofins,
						   ValorCsll = NFSETransmitir.Servico.ValorCsll,
						   ValorInss = NFSETransmitir.Servico.ValorInss,
						   ValorPis = NFSETransmitir.Servico.ValorPis,
						   ValorIr = NFSETransmitir.Servico.ValorIr,
						   ValorIss = NFSETransmitir.Servico.ValorIss,
						   ValorServicos = NFSETransmitir.Servico.ValorServico,
						   ValorLiquido = NFSETransmitir.Servico.ValorLiquidoNfse,
                           CodigoCnae = NFSETransmitir.Servico.CodigoCnae.ToString(),
                           Rps = GetRps()
                       }
                   };
        }

        private tcRps GetRps()
        {
            return new tcRps
                   {
					   DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
					   IdentificacaoRps = GetIdentificacaoRps()
                   };
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is always 1, and the number and series come straight from NFSETransmitir.
            return new tcIdentificacaoRps { Numero =  NFSETransmitir.Numero, Serie = NFSETransmitir.Serie, Tipo = 1 };
        }

        /// <summary>
        /// Reads NFSETransmitir.Prestador, so the transmit, query and cancel requests all need
        /// NFSETransmitir set first.
        /// </summary>
        private tcIdentificacaoPrestador GetIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
                   {
                       CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                       InscricaoMunicipal = NFSETransmitir.Prestador.IM
                   };
        }

        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
                   {
					   ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                       Item = cpfCnpj
                   };
        }

        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio { IdentificacaoPrestador = GetIdentificacaoPrestador(), Protocolo = protocolo });
        }

        /// <summary>
        /// A null reply leaves the stored protocol unchanged and returns it. Otherwise the
        /// Protocolo element read from the reply overwrites NFSETransmitir.Protocolo.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
				if (webMethodReturn != null)
					NFSETransmitir.Protocolo = webMethodReturn.ToXDocument().GetNodeValue("Protocolo".ToXPathElement());
                return NFSETransmitir.Protocolo;
            }
			catch
			{
				// A failure to parse the reply surfaces as an Exception whose message is the raw
				// reply text.
				throw new Exception(webMethodReturn.ToString());
			}
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The cancellation code is fixed at "1". The NFSe is identified by its number plus the
            // provider taken from NFSETransmitir.
            var cancelarNfseEnvio = new CancelarNfseEnvio { PedidoCancelamento = new tcPedidoCancelamento { CodigoCancelamento = "1", IdentificacaoNfse = new tcIdentificacaoNfse { IdentificacaoPrestador = GetIdentificacaoPrestador(), Numero = dados.Numero } } };

            return GetXml(cancelarNfseEnvio);
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagensRetorno = new Dictionary<string, string>();

            var itens = GetItens(webMethodReturn.ToString());
            // If the first item is not a message list, the raw reply is kept in Xml and an empty
            // dictionary is returned.
            if (itens is ListaMensagemRetorno)
            {
                // Each code is a dictionary key, so messages sharing a code are joined under one
                // key.
                foreach (var mensagemRetorno in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                    mensagensRetorno[mensagemRetorno.Codigo] = (mensagensRetorno.TryGetValue(mensagemRetorno.Codigo, out var anterior) ? anterior + Environment.NewLine : "") + string.Format("{0}{2}Correção: {1}", mensagemRetorno.Mensagem, mensagemRetorno.Correcao, Environment.NewLine);
            }
            else
                Xml = webMethodReturn.ToString();

            return mensagensRetorno;
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            // The reply type is chosen by substring. Any text without "ConsultarLoteRpsResposta"
            // is read as CancelarNfseResposta. Only the first item is used, or null when there are
            // no items.
            return xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta") ? XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Items.FirstOrDefault() : XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Items.FirstOrDefault();
        }

        protected override string GetWsdl()
        {
            // The address depends only on Ambiente: Producao gets one address and every other
            // value gets the other.
            return Ambiente == Ambiente.Producao ? "http://Producao" : "http://Homologacao";
        }

        protected override void InitializeParameters()
        {
            // These names tell the base class which service and which web methods to call for
            // transmit, query and cancel.
            ServiceName = "NFSEServices";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Initializer order matters here. GetMensagensRetorno runs before Xml is read, so
                // Xml holds the raw reply when that reply was not a message list, and otherwise
                // still holds the last request built. Protocolo falls back to "" when nothing was
                // transmitted or queried.
                return new NFSERetorno
                       {
                           Mensagens = GetMensagensRetorno(webMethodReturn),
                           Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                           Xml = Xml
                       };
            }
            catch
            {
                // If parsing throws for any reason, only the raw reply is returned, with no
                // messages or protocol.
                return new NFSERetorno
                       {
                           Xml = (webMethodReturn.ToString())
                       };
            }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            string protocolo = GetProtocolo(webMethodReturn);
            // An empty protocol means no batch was accepted, so the caller gets the message
            // dictionary instead of the raw reply.
            if (string.IsNullOrEmpty(protocolo))
                return GetMensagensRetorno(webMethodReturn);

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // The query can run without a prior transmit. Protocolo and Prestador must be set
            // before the request is built because GetIdentificacaoPrestador reads the provider
            // from NFSETransmitir.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // The service takes a single argument: the serialized batch XML.
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }
    }
}
