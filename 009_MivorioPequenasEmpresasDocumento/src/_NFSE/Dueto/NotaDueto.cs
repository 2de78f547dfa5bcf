/*
 * Builds, signs and sends NFS-e batch, query and cancel requests for the Dueto service, and turns
 * its SOAP replies into NFSERetorno results through the protected overrides of
 * NotaEletronicaServico. Each GetWebMethodParams override returns a one-element array holding an
 * XML request, built either from a serialized object tree or by string concatenation, then wrapped
 * by GetXmlHeader. After a transmission, GetReturnTrasmitir reads the protocol from the reply and,
 * when one is present, polls ConsultarLoteRps. NFSETransmitir, Xml and CurrentOperation are shared
 * state: the query builders read the provider and protocol from NFSETransmitir, and GetNFSERetorno
 * uses Xml and CurrentOperation to choose which XML to report.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Dueto.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Dueto
{
    /// <summary>
    /// Sealed provider class whose SOAP action names, WSDL choice and reply parsing are all set in
    /// the overrides below.
    /// </summary>
    internal sealed class NotaDueto : NotaEletronicaServico
    {
        /// <summary>
        /// Passes certificate, environment and configuration straight to the base; the certificate
        /// later signs the RPS and batch and authenticates each SoapWebService.
        /// </summary>
        public NotaDueto(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao) { }

        /// <summary>
        /// Polls the batch query after a transmission and returns the last raw reply.
        /// NFSETransmitir.Protocolo must already be set, because GetXmlConsultarLoteRps reads it.
        /// </summary>
        private Object AguardarProcessamentoLote()
        {
            Int32 tentativas = 0;

            Int32 valor       = 0;
            Object webMethodReturn   = new Object();
            // Marks the operation as a query, so GetNFSERetorno later reports the raw reply as
            // XmlConsulta.
            CurrentOperation = Operation.Consultar;
            do
            {
                // The counter rises before the call, so each attempt is made with a 5000 ms delay
                // argument.
                ++tentativas;
                webMethodReturn = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<Object>(ConsultarWebServiceMethodName, GetXmlConsultarLoteRps()), tentativas == 0 ? 0 : 5000);
                // A reply counts as final (3) when it holds either MensagemRetorno or CompNfse,
                // and as pending (1) otherwise. For example, a first reply with neither marker
                // gives 1, so a second attempt follows.
                valor           = Int32.Parse(webMethodReturn.ToString().Contains("MensagemRetorno") || webMethodReturn.ToString().Contains("CompNfse") ? "3" : "1");
            } while (valor < 3 && tentativas < 2);

            // At most two attempts are made, and the last reply is returned even when it is still
            // pending.
            return webMethodReturn;
        }

        private Object GetConsultarLoteRps()
        {
            CurrentOperation = Operation.Consultar;
            return GetWebService().ExecuteMethod<Object>("ConsultarLoteRps", GetXmlConsultarLoteRps());
        }

        /// <summary>
        /// Builds the cancel request from the passed data and returns it already wrapped for the
        /// CancelarNfse action. The request id and the NFS-e number both come from dados.Numero.
        /// </summary>
        private Object GetCancelarNfseEnvio(NFSECancelar dados)
        {
            CancelarNfseEnvio cancelarEnvio = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        id = dados.Numero,
                        CodigoCancelamento = "CE17",
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero
                        }
                    }
                }
            };
            // The two namespace declarations written by serialization are removed from the request
            // before it is wrapped in the envelope.
            return GetXmlHeader("CancelarNfse", GetXml(cancelarEnvio).Replace(" xmlns=\"http://tempuri.org/servico_enviar_lote_rps_envio.xsd\"", "").Replace(" xmlns=\"http://tempuri.org/tipos_complexos.xsd\"", ""));
        }

        /// <summary>
        /// Gives the built-in endpoint used when the configuration has none: one address for
        /// Producao, another for every other environment value.
        /// </summary>
        private String GetEnderecoWsdl()
        {
            return Ambiente == Ambiente.Producao ? "http://nfse.cangucu.rs.gov.br:81/nfsews/Services.svc?wsdl" : "http://nfse.cangucu.rs.gov.br:8181/nfsewsteste/Services.svc?wsdl";
        }

        /// <summary>
        /// Builds the single-RPS batch, signs it, stores the serialized XML in Xml and returns it
        /// wrapped for RecepcionarLoteRps.
        /// </summary>
        private String GetXmlEnviarLoteRpsEnvio()
        {
            var enviarRps = new EnviarLoteRpsEnvio()
            {
                LoteRps = new tcLoteRps()
                {
                    id = "lote", //O ID do lote não pode conter caracteres especiais
                    QuantidadeRps = 1,
                    NumeroLote = this.NFSETransmitir.Serie + this.NFSETransmitir.Numero,
                    Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = this.NFSETransmitir.Prestador.IM,
                    ListaRps = this.GetListaRps()
                }
            };

            // Runs before the signatures are computed, so both signatures are taken over the
            // finished object.
            SetSpecifiedProperty(enviarRps);
            // The RPS is signed first, with its InfRps Id as the reference, so that the batch
            // signature on the next line is computed with the RPS signature already in place.
            enviarRps.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarRps.LoteRps.ListaRps[0], enviarRps.LoteRps.ListaRps[0].InfRps.Id, this.Certificado);
            enviarRps.Signature = XmlUtils.GetSignature<SignatureType>(enviarRps, enviarRps.LoteRps.id, this.Certificado);
            // The serialized XML is kept in Xml before wrapping; GetNFSERetorno reports it as Xml
            // and may also use it as XmlConsulta.
            this.Xml = GetXml(enviarRps,
                                              Properties.Resources.Dueto_nfse,
                                              Properties.Resources.Dueto_xmldsig_core_schema20020212).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            // The XML declaration was removed on the previous line because this text sits inside a
            // CDATA section of another element.
            return GetXmlHeader("RecepcionarLoteRps", this.Xml);
        }

        /// <summary>
        /// Wraps the request in an element named after the action, in the tempuri namespace, with
        /// the payload as CDATA inside xmlEnvio. The payload must not contain "]]&gt;", which would
        /// close the CDATA section early.
        /// </summary>
        public String GetXmlHeader(String action, String xml)
        {
            return "<" + action + " xmlns=\"http://tempuri.org/\"><xmlEnvio><![CDATA[" + xml + "]]></xmlEnvio></" + action + ">";
        }

        private String GetXmlConsultarSituacaoLoteRpsEnvio(String protocolo)
        {
            var enviarConsulta = new ConsultarSituacaoLoteRpsEnvio()
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            };

            return GetXmlHeader("ConsultarSituacaoLoteRps", this.GetXml(enviarConsulta));
        }

        /// <summary>
        /// Builds the polling request by concatenating the provider's CPFCNPJ, IM and the current
        /// protocol from NFSETransmitir, so these must be set before AguardarProcessamentoLote
        /// runs.
        /// </summary>
        private String GetXmlConsultarLoteRps()
        {
            return GetXmlHeader("ConsultarLoteRps", "<ConsultarLoteRpsEnvio><Prestador><Cnpj>" +
                                                    NFSETransmitir.Prestador.CPFCNPJ +
                                                    "</Cnpj><InscricaoMunicipal>" + NFSETransmitir.Prestador.IM +
                                                    "</InscricaoMunicipal></Prestador><Protocolo>" +
                                                    NFSETransmitir.Protocolo +
                                                    "</Protocolo></ConsultarLoteRpsEnvio>");
        }

        /// <summary>
        /// Serializes a ConsultarLoteRpsEnvio for the public query path. The provider comes from
        /// NFSETransmitir, which GetWebMethodParamsConsultar fills first.
        /// </summary>
        private String GetConsultarLoteRpsEnvio(String protocolo)
        {
            var enviarConsulta = new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };

            return GetXmlHeader("ConsultarLoteRps", this.GetXml(enviarConsulta));
        }

        /// <summary>
        /// Reads the protocol from a RecepcionarLoteRps reply and stores it in
        /// NFSETransmitir.Protocolo. On a null reply the stored value is left unchanged and
        /// returned as it is.
        /// </summary>
        private String GetProtocolo(Object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    // Strips the SOAP response and result wrappers, the XML declaration and line
                    // breaks, so the remaining text parses as the inner reply document.
                    webMethodReturn = webMethodReturn.ToString().Replace("<RecepcionarLoteRpsResponse xmlns=\"http://tempuri.org/\">", "")
                                                                .Replace("<RecepcionarLoteRpsResult>", "")
                                                                .Replace("</RecepcionarLoteRpsResult>", "")
                                                                .Replace("</RecepcionarLoteRpsResponse>", "")
                                                                .Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", String.Empty)
                                                                .Replace("\n", String.Empty)
                                                                .Replace("\r", String.Empty);

                    NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn),
                                                       XDocumentUtils.ToXPathElement("Protocolo"));
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any parsing failure is rethrown as a plain Exception whose message is the raw
                // reply, and the original exception is not kept as its inner exception.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Returns a one-element array, which matches QuantidadeRps = 1 in the batch.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new tcRps[]
                {
                    new tcRps()
                    {
                        // The Id is the signature reference used in GetXmlEnviarLoteRpsEnvio. It
                        // is built as Numero followed by Serie, so Numero 15 and Serie "1" give
                        // "rps151".
                        InfRps = new tcInfRps()
                        {
                            Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                            IdentificacaoRps = new tcIdentificacaoRps()
                            {
                                Numero = NFSETransmitir.Numero,
                                Serie = NFSETransmitir.Serie,
                                Tipo = 1
                            },
                            DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year,
                                  NFSETransmitir.DataEmissao.Month,
                                  NFSETransmitir.DataEmissao.Day,
                                  NFSETransmitir.DataEmissao.Hour,
                                  NFSETransmitir.DataEmissao.Minute,
                                  NFSETransmitir.DataEmissao.Second),
                            NaturezaOperacao = (SByte)NFSETransmitir.NaturezaOperacao,
                            OptanteSimplesNacional = (SByte)NFSETransmitir.OptanteSimplesNacional,
                            IncentivadorCultural = (SByte)NFSETransmitir.IncentivadorCultural,
                            RegimeEspecialTributacao = (SByte)NFSETransmitir.RegimeEspecialTributacao,
                            Status = (SByte)NFSETransmitir.Status,
                            Servico = this.GetServico(),
                            Prestador = this.GetPrestador(),
                            Tomador = this.GetTomador()
                        }
                    }
                };
        }

        /// <summary>
        /// Maps NFSETransmitir.Tomador to the service type. Tomador and its Endereco must both be
        /// present.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador()
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador()
                {
                    CpfCnpj = new tcCpfCnpj()
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                                               ? ItemChoiceType.Cnpj
                                               : ItemChoiceType.Cpf
                    }
                },
                Endereco =
                    new tcEndereco()
                    {
                        Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                        Numero = NFSETransmitir.Tomador.Endereco.Numero,
                        Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                        Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                        CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                        Uf = NFSETransmitir.Tomador.Endereco.UF
                    },
                Contato = new tcContato() { Telefone = NFSETransmitir.Tomador.Telefone, Email = NFSETransmitir.Tomador.Email }
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// Copies the service and its values from NFSETransmitir.Servico. The municipality code is
        /// taken from the Prestador and not from the Servico.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico()
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores =
                    new tcValores()
                    {
                        BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                        IssRetido = (SByte)NFSETransmitir.Servico.IssRetido,
                        ValorIss = NFSETransmitir.Servico.ValorIss,
                        ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                        ValorServicos = NFSETransmitir.Servico.ValorServico,
                        ValorIr = NFSETransmitir.Servico.ValorIr,
                        Aliquota = NFSETransmitir.Servico.Aliquota,
                        ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                    }
            };
        }

        /// <summary>
        /// Maps each return code to its readable text. A dictionary passed in is returned
        /// unchanged, so callers may pass the result of an earlier call. A reply with no
        /// "MensagemRetorno" gives an empty map. A code that appears twice gets both texts.
        /// </summary>
        private Dictionary<String, String> GetMensagensRetorno(Object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<String, String>)
                return webMethodReturn as Dictionary<String, String>;

            Dictionary<String, String> retorno = new Dictionary<String, String>();

            // Messages are read only when the marker text appears anywhere in the reply; otherwise
            // the empty map is returned.
            if (webMethodReturn.ToString().Contains("MensagemRetorno"))
            {
                // Strips the ConsultarLoteRps wrappers, the declaration and line breaks so the
                // reply can be parsed. Other reply kinds keep their wrappers, so
                // XPathSelectElements runs over the whole tree.
                webMethodReturn = webMethodReturn.ToString().Replace("<ConsultarLoteRpsResponse xmlns=\"http://tempuri.org/\">", "")
                                                            .Replace("<ConsultarLoteRpsResult>", "")
                                                            .Replace("</ConsultarLoteRpsResult>", "")
                                                            .Replace("</ConsultarLoteRpsResponse>", "")
                                                            .Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", String.Empty)
                                                            .Replace("\n", String.Empty)
                                                            .Replace("\r", String.Empty);

                var listaMensagens =
                    XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement(
                            "MensagemRetorno", true));

                // The text of each message depends on the reply kind. Query replies join Mensagem
                // and Correcao with nothing between them. Cancel replies are handled on the next
                // branch, and any other reply gives Mensagem plus Correcao under a "Correção:"
                // label.
                if (webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
                    foreach (var msgRetorno in listaMensagens)
                        AdicionarMensagem(retorno, XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Codigo")),
                                        XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Mensagem")) +
                                        XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Correcao")));
                else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
                    foreach (var msgRetorno in listaMensagens)
                        AdicionarMensagem(retorno, XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Codigo")),
                                        XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Codigo")) == "E79"
                                        ? XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Mensagem")) +
                                        ".\r\nUtilize a Consulta Status NFS-e!"
                                        : XDocumentUtils.GetNodeValue(msgRetorno,
                                                                    XDocumentUtils.ToXPathElement("Correcao")));
                else
                    foreach (var msgRetorno in listaMensagens)
                        AdicionarMensagem(retorno, XDocumentUtils.GetNodeValue(msgRetorno,
                                                                XDocumentUtils.ToXPathElement("Codigo")),
                                    XDocumentUtils.GetNodeValue(msgRetorno,
                                                                XDocumentUtils.ToXPathElement("Mensagem")) +
                                    XDocumentUtils.GetNodeValue(msgRetorno,
                                                                XDocumentUtils.ToXPathElement("Correcao"),
                                                                value => "\r\nCorreção: " + value));
            }

            return retorno;
        }

        /// <summary>
        /// Appends rather than overwrites: adding "A" and then "B" under the same code stores
        /// "A\r\nB".
        /// </summary>
        private static void AdicionarMensagem(Dictionary<String, String> mensagens, String codigo, String mensagem)
        {
            mensagens[codigo] = mensagens.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" + mensagem : mensagem;
        }

        #region Protected

        /// <summary>
        /// Sets the service name and the three SOAP actions. Transmit and cancel belong to the
        /// generation interface, and query belongs to the consultations interface.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NFSEServices";

            TrasmitirWebServiceMethodName = "http://tempuri.org/INFSEGeracao/RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "http://tempuri.org/INFSEConsultas/ConsultarLoteRps";
            CancelarWebServiceMethodName = "http://tempuri.org/INFSEGeracao/CancelarNfse";
        }

        /// <summary>
        /// A non-empty EnderecoWsdl in the configuration takes precedence. A null configuration or
        /// an empty address falls back to the built-in endpoint for the current environment.
        /// </summary>
        protected override String GetWsdl()
        {
            return String.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl)
                       ? GetEnderecoWsdl()
                       : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// With a protocol, the result is the polled query reply; without one, it is the message
        /// map from the transmit reply. GetNFSERetorno accepts either shape.
        /// </summary>
        protected override Object GetReturnTrasmitir(Object webMethodReturn)
        {
            String protocolo = GetProtocolo(webMethodReturn);

            if (!String.IsNullOrEmpty(protocolo))
            {
                // GetProtocolo has already stored the protocol; it is assigned again here before
                // polling, which reads it.
                NFSETransmitir.Protocolo = protocolo;
                return AguardarProcessamentoLote();
            }

            return GetMensagensRetorno(webMethodReturn);
        }

        protected override Object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new Object[]
                {
                    GetCancelarNfseEnvio(dados)
                };
        }

        /// <summary>
        /// Fills NFSETransmitir from the query data first, because GetConsultarLoteRpsEnvio reads
        /// the Prestador from it and GetNFSERetorno reports its Protocolo.
        /// </summary>
        protected override Object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new Object[]
                {
                    GetConsultarLoteRpsEnvio(dados.Protocolo)
                };
        }

        protected override Object[] GetWebMethodParamsTransmitir()
        {
            return new Object[]
                {
                    GetXmlEnviarLoteRpsEnvio()
                };
        }

        /// <summary>
        /// Builds the result from either a raw reply or a message map. Any exception falls back to
        /// a result with no messages, in which the raw reply is reported as Xml.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(Object webMethodReturn)
        {
            try
            {
                return new NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml,
                    XmlConsulta =
                        (String.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar ||
                        !(webMethodReturn is Dictionary<String, String>) && GetMensagensRetorno(webMethodReturn).Count > 0)
                            ? webMethodReturn.ToString()
                            : Xml
                };
            }
            catch
            {
                return new NFSERetorno()
                {
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// A new SoapWebService is created on each call, so a changed configuration address or
        /// certificate applies from the next request.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapWebService(GetWsdl(), Certificado);
        }

        #endregion Protected
    }
}
