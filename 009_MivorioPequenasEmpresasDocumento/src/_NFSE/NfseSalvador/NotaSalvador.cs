/*
 * Issues a single service invoice (RPS) to Salvador's municipal NFS-e SOAP service and reads back
 * the result, by filling the base class's request, response and endpoint hooks. On transmit, the
 * data in NFSETransmitir becomes a one-RPS lot, which is signed twice, serialized and wrapped as
 * CDATA text. If the transmit response carries a protocol, the class switches CurrentOperation and
 * polls the lot query until it gets a non-empty reply. Xml, NFSETransmitir and CurrentOperation
 * are shared state: the request builders, the polling and the return parsing all read and
 * overwrite them, so call order affects what GetNFSERetorno reports.
 */
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using System.Xml.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSalvador.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSalvador
{
    sealed class NotaSalvador : NotaEletronicaServico
    {
        /// <summary>
        /// Holds no state of its own; the certificate signs the XML and authenticates the SOAP
        /// client, and the environment selects between production and homologation endpoints.
        /// </summary>
        public NotaSalvador(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    id = "Lote" + NFSETransmitir.Numero,
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Serie + NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                }
            };
            // Runs before either signature is computed, so any property changes it makes are part
            // of the signed content.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The RPS is signed first, referencing its InfRps id, so the lot signature computed
            // next covers a lot that already holds the RPS signature.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = 
                XmlUtils.GetSignature<SignatureType>(
                    enviarLoteRpsEnvio.LoteRps.ListaRps[0], 
                    enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id,
                    Certificado);

            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);
            // After this line, Xml holds the serialized, signed lot. The next call replaces it
            // with the wrapped text that is actually sent.
            Xml = GetXml(enviarLoteRpsEnvio, Properties.Resources.nfse_salvador, Properties.Resources.Salvador_xmldsig_core_schema20020212);
            setTagEnviarLoteRps();

            return Xml;

        }

        /// <summary>
        /// Embeds the lot XML as CDATA inside loteXML, so the service receives it as one text value
        /// rather than as child elements.
        /// </summary>
        private void setTagEnviarLoteRps()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("<EnviarLoteRPS><loteXML>");
            sb.Append("<![CDATA[");
            sb.Append(Xml);
            sb.Append("]]>");
            sb.Append("</loteXML></EnviarLoteRPS>");

            Xml = sb.ToString();
            
        }

		/// <summary>
		/// The protocol is cut out with string edits, not parsed. 11 is the length of the opening
		/// tag, so a reply holding the opening tag, 123, and the closing tags ends up as 123 once
		/// line breaks and the fixed closing-tag suffix are removed.
		/// </summary>
		private void GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn.ToString().Contains("Protocolo"))
                {
                    NFSETransmitir.Protocolo = webMethodReturn.ToString()
                        .Remove(0, webMethodReturn.ToString().IndexOf("<Protocolo>") + 11)
                        .Replace("\r\n", "")
                        .Replace("</Protocolo></EnviarLoteRpsResposta></EnviarLoteRPSResult></EnviarLoteRPSResponse>", "");
                }
            }
            catch 
            {
                // Any failure while extracting is reported with the raw service reply as the
                // message.
                throw new Exception(webMethodReturn.ToString());
            }             
        }



        /// <summary>
        /// Builds the lot-query request from the given protocol and the provider's CNPJ and
        /// municipal registration, wrapped as CDATA the same way as the transmit lot. It is used
        /// both for explicit queries and for polling after transmit.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return "<ConsultarLoteRPS><loteXML><![CDATA[" +
            GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },
                Protocolo = protocolo,
            })
            + "]]></loteXML></ConsultarLoteRPS>";
        }

        /// <summary>
        /// Reads the protocol from NFSETransmitir, not from its argument, so
        /// NFSETransmitir.Protocolo must already be set.
        /// </summary>
        private string GetXmlConsultarNfseEnvio(string protocolo)
        {
            return "<ConsultarSituacaoLoteRPS><loteXML><![CDATA[" +
            GetXml(new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = NFSETransmitir.Protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },
            })
            + "]]></loteXML></ConsultarSituacaoLoteRPS>";
        }

        /// <summary>
        /// The lot always holds exactly one RPS, matching QuantidadeRps = 1 and the ListaRps[0]
        /// signing in the lot builder.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            var listaRps = new tcRps[1];
            listaRps[0] = new tcRps
            {
                InfRps = new tcInfRps
                {
                    id = "Rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                    IdentificacaoRps = new tcIdentificacaoRps
                    {
                        Numero = NFSETransmitir.Numero,
                        Serie = NFSETransmitir.Serie,
                        Tipo = 1
                    },
                    DataEmissao = new DateTime( NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day,
                        NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second ),
                    NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                    OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                    RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                    Status = (sbyte)NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador(),
                }
            };
            return listaRps;
        }

        private tcDadosTomador GetTomador()
        {
            // Only the document, name and address of the service taker are sent.
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    }
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                }
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
            };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse,
                    ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                    OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                    DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                    DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado
                }
            };
        }

        /// <summary>
        /// Maps each Codigo to its message text, plus a line starting "Correção:" when a correction
        /// is present. For example, two messages with code E1 reading "A" and "B" give E1 →
        /// "A\r\nB".
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var descricoes = new Dictionary<string, string>();
            var mensagens = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));
            // Messages with a repeated Codigo are joined under the same key.
            foreach (var mensagem in mensagens)
            {
                var codigo = XDocumentUtils.GetNodeValue(mensagem, XDocumentUtils.ToXPathElement("Codigo"));
                descricoes[codigo] = (descricoes.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" : "") +
                    XDocumentUtils.GetNodeValue(mensagem, XDocumentUtils.ToXPathElement("Mensagem")) +
                    XDocumentUtils.GetNodeValue(mensagem, XDocumentUtils.ToXPathElement("Correcao"), value => "\r\nCorreção: " + value);
            }
            // With no messages, the raw reply replaces Xml, and GetNFSERetorno then reports that
            // reply.
            if (!descricoes.Any())
                Xml = webMethodReturn.ToString();
            return descricoes;
        }

        /// <summary>
        /// Returns the deserialized Item only for a lot-query response; any other reply yields
        /// null.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else return null;
        }

        /// <summary>
        /// Selects the production or homologation endpoint according to Ambiente.
        /// </summary>
        private string GetWebServiceConsulta()
        {
            return (Ambiente == Ambiente.Producao
                    ? "https://nfse.salvador.ba.gov.br/RPS?wsdl" :
                    "https://notahml.salvador.ba.gov.br/RPS?wsdl");
        }

        /// <summary>
        /// Supplies the service path that GetWebService appends to the base address, so
        /// CurrentOperation must be set before a client is created.
        /// </summary>
        private string GetWsdlParams()
        {
            switch (CurrentOperation)
            {
                case Operation.Transmitir:
                    return "ENVIOLOTERPS/EnvioLoteRPS.svc?wsdl";
                // Both query operations share the lot-query service.
                case Operation.Consultar:
                case Operation.ConsultarSituacao:
                    return "CONSULTALOTERPS/ConsultaLoteRPS.svc?wsdl";
                case Operation.Cancelar:
                    // The message says cancellation is possible only through an administrative
                    // process, so no request is built for it.
                    throw new Exception("Cancelamento somente por processo administrativo.");
            }
            throw new Exception("Erro ao buscar a url do WebService de Salvador");
        }

        /// <summary>
        /// Makes up to three lot queries, stopping at the first non-empty reply. The counter is
        /// incremented before each call, so every attempt passes 5000 as the wait argument. It
        /// returns null or empty if all three attempts come back empty.
        /// </summary>
        private string  AguardarProcessamentoLote(string protocolo)
        {   
            int tentativas = 0;
            string xmlRetorno = null; ;
            // Must be set before GetWebService runs inside the loop, so the client targets the
            // lot-query path rather than the transmit path.
            CurrentOperation = Operation.ConsultarSituacao;
            do { 
                tentativas++;
                xmlRetorno =  ThreadUtils.WaitAndExecute(() => { return GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, GetConsultarLoteRpsEnvio(protocolo)); }, tentativas == 0 ? 0 : 5000);
            } while (string.IsNullOrEmpty(xmlRetorno) && tentativas < 3);
            return xmlRetorno;
        }
        #region "Overrides"
        /// <summary>
        /// Base address only; GetWebService appends the operation path from GetWsdlParams.
        /// </summary>
        protected override string GetWsdl()
        {
            return (Ambiente == Ambiente.Producao
                    ? "https://nfse.salvador.ba.gov.br/rps/" :
                    "https://notahml.salvador.ba.gov.br/rps/");
        }

        protected override void InitializeParameters()
        {
            ServiceName = "EnviarLoteRPS"; 
            // These are SOAP action names used for the calls, not local method names.
            TrasmitirWebServiceMethodName  = "http://tempuri.org/IEnvioLoteRPS/EnviarLoteRPS";
            ConsultarWebServiceMethodName = "http://tempuri.org/IConsultaLoteRPS/ConsultarLoteRPS";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Mensagens is assigned first, and it may set Xml to the raw reply, which affects
                // the Xml choice two lines below.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch { return new NFSERetorno { Xml = webMethodReturn.ToString() }; }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // The reply is turned into a string so that the protocol extraction and the text
            // returned share one form.
            webMethodReturn = webMethodReturn.ToString();
            GetProtocolo(webMethodReturn);
            if (!string.IsNullOrEmpty(NFSETransmitir.Protocolo))
            {
                // When a protocol was issued, the polled lot-query reply is returned in place of
                // the transmit acknowledgement.
                webMethodReturn = AguardarProcessamentoLote(NFSETransmitir.Protocolo);

            }
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A query can run without a prior transmit. The object is created so that the request
            // builder and GetNFSERetorno can read the provider and protocol.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override IWebService GetWebService()
        {
            // A new client is built on every call, using the address for the current operation.
            return new SoapSalvadorWebService(GetWsdl() + GetWsdlParams(), Certificado);
        }

        #endregion
    }
}
