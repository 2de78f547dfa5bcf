/*
 * Builds, signs and posts NFS-e requests as hand-built SOAP envelopes, and turns the replies into
 * NFSERetorno results. Transmitir stores its input in NFSETransmitir, sends a signed batch holding
 * one RPS, and reads the Protocolo from the reply. When there is one, it polls the batch query
 * until the reply no longer contains "E178" (at most 15 tries), then queries once more and returns
 * that reply. Consultar and Cancelar each post a single request. NFSETransmitir, Xml and
 * CurrentOperation are shared between these steps, so GetNFSERetorno depends on what earlier calls
 * in the same operation left in them.
 */
#pragma warning disable 1591

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Coplan
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Net;
    using System.Security.Cryptography.X509Certificates;
    using System.Text;
    using System.Xml;
    using System.Xml.Serialization;
    using System.Xml.XPath;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Coplan.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;

    internal sealed class NotaCoplan : NotaEletronicaServico
    {
        #region Constructor

        public NotaCoplan(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        #endregion Constructor

        #region Methods Private

        /// <summary>
        /// Polls the batch query and discards every reply; the caller queries again afterwards. The
        /// first attempt passes a delay of 0 and later ones pass 5000, and the loop stops once the
        /// reply text lacks "E178" or after 15 attempts, so at most 14 delays of 5000 are
        /// requested.
        /// </summary>
        private void AguardarProcessamentoLote()
        {
            object retornoWS = null;

            var numeroTentativas = 0;

            do
            {
                retornoWS = ThreadUtils.WaitAndExecute(
                    () => CallWebServiceConsultar(new NFSEConsultar()
                    {
                        Protocolo = NFSETransmitir.Protocolo,
                        Prestador = NFSETransmitir.Prestador
                    }), numeroTentativas == 0 ? 0 : 5000);

                numeroTentativas++;
            }
            while (retornoWS.ToString().Contains("E178") && numeroTentativas < 15);
        }

        private string CallWebServiceRecepcionarLoteRps() => CallWebService(GetWebMethodParamsTransmitir());

        private string CallWebServiceCancelar(NFSECancelar dados) => CallWebService(GetWebMethodParamsCancelar(dados));

        private string CallWebServiceConsultar(NFSEConsultar dados) => CallWebService(GetWebMethodParamsConsultar(dados));

        /// <summary>
        /// parametros[0] is the web method name and parametros[1] the request XML, which is placed
        /// unescaped inside a CDATA section with a fixed version 2.01 header. For example,
        /// ServiceName "nfse_web_service" and method "Consultarloterps" give the wrapper
        /// "nfse_web_service.CONSULTARLOTERPS" around "&lt;Consultarloterpsrequest&gt;".
        /// </summary>
        private string CallWebService(object[] parametros)
        {
            try
            {
                // ServicePointManager settings are process-wide, so this also turns off the wait
                // for a 100-Continue reply on every later request the process makes.
                ServicePointManager.Expect100Continue = false;

                var xmlEnvio = new StringBuilder();
                xmlEnvio.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");
                xmlEnvio.Append("<S:Envelope xmlns:S=\"http://schemas.xmlsoap.org/soap/envelope/\">");
                xmlEnvio.Append("<S:Body>");
                xmlEnvio.Append("<" + ServiceName + "." + parametros[0].ToString().ToUpper() + " xmlns=\"Tributario\">");
                xmlEnvio.Append(string.Format("<{0}request>", parametros[0]));
                xmlEnvio.Append("<nfseCabecMsg><![CDATA[<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"2.01\"><versaoDados>2.01</versaoDados></cabecalho>]]></nfseCabecMsg>");
                xmlEnvio.Append(string.Format("<nfseDadosMsg><![CDATA[{0}]]></nfseDadosMsg>", parametros[1]));
                xmlEnvio.Append(string.Format("</{0}request>", parametros[0]));
                xmlEnvio.Append("</" + ServiceName + "." + parametros[0].ToString().ToUpper() + ">");
                xmlEnvio.Append("</S:Body>");
                xmlEnvio.Append("</S:Envelope>");

                // The request is posted to the address returned by GetWsdl as is, including any
                // query string it carries.
                var request = (HttpWebRequest)WebRequest.Create(GetWsdl());

                request.Headers.Add("SOAPAction", "Execute");
                request.ContentType = "text/xml; charset=\"utf-8\"";
                request.Accept = "text/xml";
                request.Method = "POST";
                // The certificate is offered as the TLS client certificate, in addition to being
                // used for the XML signatures.
                request.ClientCertificates.Add(Certificado);

                using (var requestStreamWriter = request.GetRequestStream())
                {
                    // StreamWriter without an explicit encoding writes UTF-8 with no byte order
                    // mark, which matches the charset declared in the header and the prolog.
                    using (var streamWriter = new StreamWriter(requestStreamWriter))
                    {
                        streamWriter.Write(xmlEnvio.ToString());
                    }
                }
                string xmlRetorno;
                using (var response = request.GetResponse())
                using (Stream stream = response.GetResponseStream())
                using (var reader = new StreamReader(stream))
                {
                    xmlRetorno = reader.ReadToEnd();
                }
                XmlDocument doc = new XmlDocument();
                doc.LoadXml(xmlRetorno);

                // InnerText joins the text of every node in the SOAP reply, so an XML payload the
                // service returns escaped or in CDATA comes out as one XML string. Newlines and
                // tabs are removed from it, and callers parse the result as XML again.
                return doc.InnerText.Replace("\n", "").Replace("\t", "");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Always returns exactly one RPS, which matches QuantidadeRps = 1 in the batch. The Id
        /// concatenates number and series: for example, Numero 15 and Serie "A" give "rps15A", and
        /// the RPS signature refers to that Id. Both dates are rebuilt from their parts, which
        /// drops fractions of a second and leaves DateTimeKind Unspecified.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            var ListaRps = new[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        Rps = new tcInfRps
                        {
                            IdentificacaoRps = new tcIdentificacaoRps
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
                            Status = (sbyte)NFSETransmitir.Status
                        },
                        Competencia = new DateTime(NFSETransmitir.DataCompetencia.Year,
                                                    NFSETransmitir.DataCompetencia.Month,
                                                    NFSETransmitir.DataCompetencia.Day,
                                                    NFSETransmitir.DataCompetencia.Hour,
                                                    NFSETransmitir.DataCompetencia.Minute,
                                                    NFSETransmitir.DataCompetencia.Second),
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador(),
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional, 
                        IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural
                    }
                }
            };

            return ListaRps;
        }

        /// <summary>
        /// Only Ambiente.Producao selects the production address; every other value selects the
        /// homologation address.
        /// </summary>
        private string GetEnderecoWsdl() => this.Ambiente == Ambiente.Producao ? "https://www.gp.srv.br/tributario_novamutum/servlet/anfse_web_service?wsdl" : "https://www.gp.srv.br/tributario_homologacao/servlet/anfse_web_service?wsdl";

        /// <summary>
        /// Produces a dictionary keyed by message code. Each value is the Mensagem text, followed
        /// by a "Correção:" line built from Correcao.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dic = new Dictionary<string, string>();

            // Every MensagemRetorno element, at any depth, becomes an entry keyed by Codigo. A
            // repeated Codigo joins its text to the one already stored under that code.
            var mensagensRetornoXml = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            foreach (var mensagemRetornoXml in mensagensRetornoXml)
                AdicionarMensagem(dic, XDocumentUtils.GetNodeValue(mensagemRetornoXml, XDocumentUtils.ToXPathElement("Codigo", false)),
                        XDocumentUtils.GetNodeValue(mensagemRetornoXml, XDocumentUtils.ToXPathElement("Mensagem", false)) + XDocumentUtils.GetNodeValue(mensagemRetornoXml, XDocumentUtils.ToXPathElement("Correcao", false), value => "\r\nCorreção: " + value));

            // Runs before the Xml member of the object initializer in GetNFSERetorno is evaluated.
            // So when the reply carries no messages, outside of a cancel the result's Xml becomes
            // the raw reply instead of the signed batch.
            if (!dic.Any()) Xml = webMethodReturn.ToString();

            return dic;
        }

        /// <summary>
        /// Keeps one entry per code: "A" and then "B" under the same code give "A\r\nB". A null
        /// codigo makes the dictionary indexer throw.
        /// </summary>
        private static void AdicionarMensagem(Dictionary<string, string> mensagens, string codigo, string mensagem)
        {
            mensagens[codigo] = mensagens.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" + mensagem : mensagem;
        }

        /// <summary>
        /// A document longer than 11 characters is tagged as CNPJ and any other as CPF, so CPFCNPJ
        /// must hold digits only: 14 digits give Cnpj and 11 give Cpf.
        /// </summary>
        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    Item = NFSETransmitir.Prestador.CPFCNPJ,
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// Aliquota is scaled by 100 and rounded to two places: for example, 0.0275 becomes 2.75.
        /// CodigoPais is filled only when it is above zero. ResponsavelRetencao is set to 1 only
        /// when the ISS is withheld; otherwise it keeps its default.
        /// </summary>
        private tcDadosServico GetServico()
        {
            var item = new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                Valores = new tcValoresDeclaracaoServico
                {
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    Aliquota = Math.Round((NFSETransmitir.Servico.Aliquota * 100), 2)
                }
            };

            if (NFSETransmitir.Prestador.CodigoPais > 0)
                item.CodigoPais = NFSETransmitir.Prestador.CodigoPais.ToString();

            if (NFSETransmitir.Servico.IssRetido == Confirmacao.Sim)
                item.ResponsavelRetencao = 1;

            return item;
        }

        /// <summary>
        /// An empty municipal registration is replaced by null instead of being sent as an empty
        /// string. CEP and CodigoPais are numeric in the input and are converted with ToString. The
        /// CPF/CNPJ choice follows the same length rule as GetPrestador.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador()
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador()
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Tomador.IM == "" ? null : NFSETransmitir.Tomador.IM
                },
                Endereco = new tcEndereco()
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    CodigoPais = NFSETransmitir.Tomador.Endereco.CodigoPais.ToString(),
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato()
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// Any failure, such as a reply that does not parse as XML, gives null. GetReturnTrasmitir
        /// treats null like an empty protocol and returns the reply unchanged.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                return XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn), XDocumentUtils.ToXPathElement("Protocolo", false));
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Uses the fixed Id "cancel" and fixed code 2. CodigoCancelamentoSpecified must be true,
        /// or XmlSerializer leaves the value-type CodigoCancelamento out. The signature is computed
        /// only after the request is fully filled, because later changes to Pedido would not be
        /// covered by it.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = new tcCpfCnpj
                            {
                                Item = dados.Prestador.CPFCNPJ,
                                ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                            },
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        },
                        CodigoCancelamento = 2,
                        CodigoCancelamentoSpecified = true
                    }
                }
            };

            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, this.Certificado);

            return GetXml(cancelarNfseEnvio, new string[0]);
        }

        /// <summary>
        /// Reads the provider from NFSETransmitir.Prestador, which GetWebMethodParamsConsultar
        /// assigns just before calling this.
        /// </summary>
        private string GetXmlConsultarLoteRpsEnvio(string protocolo)
        {
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Prestador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };
            return GetXml(consultarLoteRpsEnvio, new string[0]);
        }

        /// <summary>
        /// NumeroLote and the batch Id are both taken from the RPS number: for example, Numero 15
        /// gives Id "lote15". SetSpecifiedProperty runs before signing so that the signed content
        /// matches what is serialized.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsSincronoEnvio = new EnviarLoteRpsSincronoEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote" + NFSETransmitir.Numero,
                    versao = "2.02",
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Prestador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                    NumeroLote = NFSETransmitir.Numero,
                    QuantidadeRps = 1
                }
            };

            SetSpecifiedProperty(enviarLoteRpsSincronoEnvio);

            // The RPS is signed before the batch because the batch signature covers the batch
            // content, including the RPS signature already in place.
            enviarLoteRpsSincronoEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsSincronoEnvio.LoteRps.ListaRps[0], enviarLoteRpsSincronoEnvio.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Id, this.Certificado);
            enviarLoteRpsSincronoEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsSincronoEnvio, enviarLoteRpsSincronoEnvio.LoteRps.Id, this.Certificado);

            // The batch is serialized with the two schema resources, and the result is kept in Xml
            // so that GetNFSERetorno can return it after a transmit.
            this.Xml = GetXml(enviarLoteRpsSincronoEnvio, new[] { Properties.Resources.Coplan_nfse, Properties.Resources.Coplan_xmldsig_core_schema20020212 });

            return this.Xml;
        }

        #endregion Methods Private

        #region Methods Protected

        /// <summary>
        /// For a cancel, Xml is the raw reply; otherwise it is this.Xml, which is either the signed
        /// batch or the raw reply set by GetMensagensRetorno. When building the result throws, only
        /// the raw reply is returned, with no messages and no protocol.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.CurrentOperation == Operation.Cancelar ? webMethodReturn.ToString() : this.Xml
                };
            }
            catch
            {
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }

        /// <summary>
        /// When the send reply carries a protocol, this waits for processing and returns the final
        /// batch query reply instead of the send reply. When there is no protocol, the send reply
        /// is passed on. Both query calls go through GetWebMethodParamsConsultar, which rewrites
        /// NFSETransmitir with the same protocol and provider.
        /// </summary>
        protected override Object GetReturnTrasmitir(Object webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                NFSETransmitir.Protocolo = GetProtocolo(webMethodReturn);

                if (NFSETransmitir.Protocolo != null && NFSETransmitir.Protocolo != "")
                {
                    AguardarProcessamentoLote();

                    return CallWebServiceConsultar(new NFSEConsultar
                    {
                        Protocolo = NFSETransmitir.Protocolo,
                        Prestador = NFSETransmitir.Prestador
                    });
                }
            }
            return webMethodReturn;
        }

        protected override Object[] GetWebMethodParamsCancelar(NFSECancelar dados) => new Object[] { CancelarWebServiceMethodName, GetXmlCancelarNfseEnvio(dados) };

        /// <summary>
        /// Creates NFSETransmitir if needed and copies the protocol and provider into it.
        /// GetXmlConsultarLoteRpsEnvio reads the provider from there, and GetNFSERetorno later
        /// reads the protocol from there. A standalone Consultar therefore replaces these two
        /// values on any stored transmit data.
        /// </summary>
        protected override Object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new Object[] { ConsultarWebServiceMethodName, GetXmlConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override Object[] GetWebMethodParamsTransmitir() => new Object[] { TrasmitirWebServiceMethodName, GetXmlEnviarLoteRpsEnvio() };

        /// <summary>
        /// A non-empty configured address takes precedence; a missing configuration or an empty
        /// address falls back to the built-in address for the environment.
        /// </summary>
        protected override string GetWsdl() => string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetEnderecoWsdl() : ConfiguracaoNFSe.EnderecoWsdl;

        /// <summary>
        /// These names become part of the SOAP element names built in CallWebService, so they must
        /// match the service exactly, including case.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "nfse_web_service";
            TrasmitirWebServiceMethodName = "Recepcionarloterpssincrono";
            ConsultarWebServiceMethodName = "Consultarloterps";
            CancelarWebServiceMethodName = "Cancelarnfse";
        }
        #endregion Methods Protected

        #region Methods Public

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            // Set before the call because GetNFSERetorno uses it to choose which XML to return.
            CurrentOperation = Operation.Cancelar;
            return GetNFSERetorno(CallWebServiceCancelar(dados));
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            CurrentOperation = Operation.Consultar;
            return GetNFSERetorno(CallWebServiceConsultar(dados));
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            CurrentOperation = Operation.Transmitir;
            // Must be assigned before sending, since building the batch and the later protocol
            // handling both read NFSETransmitir.
            NFSETransmitir = dados;
            return GetNFSERetorno(GetReturnTrasmitir(CallWebServiceRecepcionarLoteRps()));
        }

        #endregion Methods Public
    }
}
