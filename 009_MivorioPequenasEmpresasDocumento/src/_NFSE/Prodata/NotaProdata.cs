/*
 * Builds ABRASF 2.01 NFS-e request messages from the data held by the base class, signs them with
 * the stored certificate, posts them in a SOAP envelope and turns the reply into an NFSERetorno.
 * Transmitir stores its input in NFSETransmitir and sets CurrentOperation before anything is
 * built, because the Get* builders read NFSETransmitir directly and the lot query branches on
 * CurrentOperation. A transmission is a two-step exchange: the lot is sent, the Protocolo is read
 * from the reply, and that protocol is then queried with ConsultarLoteRps. Both the send reply and
 * the query reply flow into GetNFSERetorno. GetNFSERetorno gathers the returned messages by code
 * and also gives back the raw response text.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Net;
    using System.Security.Cryptography.X509Certificates;
    using System.Text;
    using System.Xml;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;

    public class NotaProdata : _NFSE.Resources.Class.Abstract.NotaEletronicaServico
    {
        #region Constructors

        public NotaProdata(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Constructors

        #region Methods

        private string[] GetSchemas()
        {
            // Two schema resources are handed to GetXml along with the lot object: the NFS-e
            // schema and the XML digital signature schema it depends on.
            return new[] { Properties.Resources.Prodata_nfse, Properties.Resources.Prodata_xmldsig_core_schema20020212 };
        }

        private EnviarLoteRpsEnvio GetEnviarLoteRps()
        {
            return new EnviarLoteRpsEnvio { LoteRps = GetLoteRps() };
        }

        private tcLoteRps GetLoteRps()
        {
            // The lot always carries exactly one RPS, so QuantidadeRps is fixed at 1 and
            // NumeroLote reuses the RPS number. The Id "lote" is the reference that
            // GetXmlEnviarLoteRpsEnvio signs against.
            return new tcLoteRps
            {
                Id = "lote",
                versao = "2.01",
                NumeroLote = NFSETransmitir.Numero,
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ,
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                QuantidadeRps = 1,
                ListaRps = GetListaRps(),
            };
        }

        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    // Competencia and DataEmissao keep only the date part, which drops the time of
                    // day. The enum values for the Simples Nacional option, the special regime and
                    // Status are cast straight to their sbyte codes.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Competencia = NFSETransmitir.DataCompetencia.Date,
                        Servico = GetServico(),
                        Prestador = GetIdentificacaoPrestador(),
                        Tomador = GetDadosTomador(),
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        IncentivoFiscal = NFSETransmitir.IncentivoFiscal == _NFSE.Resources.Enums.IncentivoFiscal.OptanteSimplesNacionalInicioAtividade
                                                                                ? (sbyte)1
                                                                                : (sbyte)2,
                        Rps = new tcInfRps
                        {
                            Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                            IdentificacaoRps = new tcIdentificacaoRps
                            {
                                Numero = NFSETransmitir.Numero,
                                Serie = NFSETransmitir.Serie,
                                Tipo = 1,
                            },
                            DataEmissao = NFSETransmitir.DataEmissao.Date,
                            Status = (sbyte)NFSETransmitir.Status
                        }
                    }
                }
            };
        }

        private tcDadosTomador GetDadosTomador()
        {
            // The taker's address and contact are copied field by field from
            // NFSETransmitir.Tomador. CodigoPais is the only value converted, and it becomes a
            // string.
            var tc = new tcDadosTomador
            {
                IdentificacaoTomador = GetIdentificacaoTomador(),
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF,
                    CodigoPais = NFSETransmitir.Tomador.Endereco.CodigoPais.ToString(),
                    Cep = NFSETransmitir.Tomador.Endereco.CEP,
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
            return tc;
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Tomador.CPFCNPJ,
                },
                InscricaoMunicipal = NFSETransmitir.Tomador.IM != "" ? NFSETransmitir.Tomador.IM : null,
            };
        }

        private tcIdentificacaoPrestador GetIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ,
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosServico GetServico()
        {
            // IssRetido maps Nao to 2 and every other value to 1. MunicipioIncidencia is filled
            // with the same code as the place where the service is provided.
            var tc = new tcDadosServico
            {
                Valores = GetValoresDeclaracaoServico(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                IssRetido = NFSETransmitir.Servico.IssRetido == _NFSE.Resources.Enums.Confirmacao.Nao ? (sbyte)2 : (sbyte)1,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,
            };
            // ResponsavelRetencao is set to 1 only when ISS is withheld. Otherwise it keeps its
            // default value.
            if (NFSETransmitir.Servico.IssRetido == _NFSE.Resources.Enums.Confirmacao.Sim)
            {
                tc.ResponsavelRetencao = 1;
            }

            return tc;
        }

        private tcValoresDeclaracaoServico GetValoresDeclaracaoServico()
        {
            // Every optional amount has its matching Specified flag set to true, so the
            // XmlSerializer writes it even when the value is zero.
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorDeducoesSpecified = true,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorPisSpecified = true,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorCofinsSpecified = true,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorInssSpecified = true,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorCsllSpecified = true,
                OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                OutrasRetencoesSpecified = true,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                ValorIssSpecified = true,
                Aliquota = NFSETransmitir.Servico.Aliquota * 100,
                AliquotaSpecified = true,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado,
                DescontoCondicionadoSpecified = true,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoIncondicionadoSpecified = true,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorIrSpecified = true,
            };
        }

        private object GetItens(string xmlWebMethodReturn)
        {
            // The response type is chosen by searching the text for the root element name, tried
            // in order: send, RPS query, lot query. Anything that matches none of these is
            // deserialized as a cancellation reply.
            return xmlWebMethodReturn.Contains("EnviarLoteRpsResposta") ?
                    xmlWebMethodReturn.Deserializar<EnviarLoteRpsResposta>().Items :
                    xmlWebMethodReturn.Contains("ConsultarNfseRpsResposta ") ?
                    xmlWebMethodReturn.Deserializar<ConsultarNfseRpsResposta>().Item :
                    xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta") ?
                    xmlWebMethodReturn.Deserializar<ConsultarLoteRpsResposta>().Item :
                    xmlWebMethodReturn.Deserializar<CancelarNfseResposta>().Item;
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // A Situacao of "4" makes the method skip the message list and return an empty
            // dictionary. If Situacao cannot be read, GetSituacao returns null, which does not
            // equal "4", so the messages are still read.
            var situacao = GetSituacao(webMethodReturn.ToString());
            var naoEnviada = "4";

            var dic = new Dictionary<string, string>();

            if (situacao != naoEnviada)
            {
                var itens = GetItens(webMethodReturn.ToString());
                // Some replies hold an array of items and others a single item. For the array case
                // only the first element is examined, and it is null when the array is empty.
                var item = itens is IEnumerable<object> ? ((IEnumerable<object>)itens).ElementAtOrDefault(0) : itens;
                if (item is ListaMensagemRetorno)
                {
                    foreach (var mensagemRetorno in (((ListaMensagemRetorno)item).MensagemRetorno).ToList())
                    {
                        // When two messages share a code, only the first one is kept. The text
                        // stored under each code is the message, a line break, "Correção: " and
                        // the correction.
                        if (!dic.ContainsKey(mensagemRetorno.Codigo))
                            dic.Add(mensagemRetorno.Codigo, mensagemRetorno.Mensagem + "\r\nCorreção: " + mensagemRetorno.Correcao);
                    }
                }
            }
            return dic;
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            var dados = GetEnviarLoteRps();
            // Specified flags are set before signing so that the signed content matches what is
            // serialized. The RPS is signed first, against its "rps…" Id. That signature is then
            // already part of the object when the whole lot is signed against "lote".
            SetSpecifiedProperty(dados);
            dados.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(dados.LoteRps.ListaRps[0], dados.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Rps.Id, Certificado);
            dados.Signature = XmlUtils.GetSignature<SignatureType>(dados, dados.LoteRps.Id, Certificado);

            // The signed lot XML is kept in the Xml property as well as being returned.
            Xml = GetXml(dados, GetSchemas());
            return Xml;
        }

        private string GetConsultarNfseLoteRpsEnvio(NFSEConsultar nfseConsultar)
        {
            tcIdentificacaoPrestador prestador = new tcIdentificacaoPrestador();
            // When the query follows a transmission, the NFSEConsultar built in GetReturnTrasmitir
            // carries only the Protocolo. In that case the provider comes from NFSETransmitir, and
            // for every other operation it comes from the query data.
            if (CurrentOperation == Operation.Transmitir)
            {
                prestador = new tcIdentificacaoPrestador
                            {
                                CpfCnpj = new tcCpfCnpj
                                {
                                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                                    Item = NFSETransmitir.Prestador.CPFCNPJ,
                                },
                                InscricaoMunicipal = NFSETransmitir.Prestador.IM
                            };
            }
            else
            {
                prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        ItemElementName = nfseConsultar.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                        Item = nfseConsultar.Prestador.CPFCNPJ,
                    },
                    InscricaoMunicipal = nfseConsultar.Prestador.IM
                };
            }

            return GetXml(new ConsultarLoteRpsEnvio { Protocolo = nfseConsultar.Protocolo, Prestador = prestador });
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // A cancellation request names the note by its number, the provider's CPF/CNPJ,
            // municipality code and municipal registration. CodigoCancelamento is fixed at 2, and
            // the Id "cancel" is the reference for the signature.
            CancelarNfseEnvio xml = new CancelarNfseEnvio
                                {
                                    Pedido = new tcPedidoCancelamento
                                             {
                                                 InfPedidoCancelamento = new tcInfPedidoCancelamento
                                                                         {
                                                                             IdentificacaoNfse = new tcIdentificacaoNfse
                                                                                                 {
                                                                                                     Numero = dados.Numero,
                                                                                                     CpfCnpj = new tcCpfCnpj
                                                                                                               {
                                                                                                                   ItemElementName = dados.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                                                                                                                   Item = dados.Prestador.CPFCNPJ,
                                                                                                               },
                                                                                                     CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                                                                                                     InscricaoMunicipal = dados.Prestador.IM,
                                                                                                 },
                                                                             CodigoCancelamento = 2,
                                                                             Id = "cancel"
                                                                         }
                                             }
                                };
            SetSpecifiedProperty(xml);
            // Only the order (Pedido) is signed, after its Specified flags have been set.
            xml.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(xml.Pedido, xml.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(xml);
        }

        private string CallWebServiceRecepcionarLoteRps()
        {
            return CallWebService(GetWebMethodParamsTransmitir());
        }

        private string CallWebServiceConsultar(NFSEConsultar dados)
        {
            return CallWebService(GetWebMethodParamsConsultar(dados));
        }

        private string CallWebServiceCancelar(NFSECancelar dados)
        {
            return CallWebService(GetWebMethodParamsCancelar(dados));
        }

        /// <summary>
        /// parametros[0] is the operation element name and parametros[1] is the already built
        /// message XML. This matches the arrays returned by the GetWebMethodParams* methods.
        /// </summary>
        private string CallWebService(object[] parametros)
        {
            try
            {
                // This stops the request from sending an Expect: 100-continue header, so the body
                // goes out together with the headers.
                ServicePointManager.Expect100Continue = false;

                // Add SOAP Envelope - aka. wrap it with neccessary elements
                var soapEnvelopeXml = new StringBuilder();
                soapEnvelopeXml.Append("<soapenv:Envelope xmlns:soapenv= \"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ser=\"http://services.nfse\">");
                soapEnvelopeXml.Append("<soapenv:Header/>");
                soapEnvelopeXml.Append("<soapenv:Body>");
                soapEnvelopeXml.Append(string.Format("<ser:{0}>", parametros[0]));

                // Both the fixed version 2.01 header and the message are wrapped in CDATA, so they
                // travel as text inside the SOAP elements instead of being parsed as part of the
                // envelope.
                soapEnvelopeXml.Append("<nfseCabecMsg><![CDATA[<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"2.01\"><versaoDados>2.01</versaoDados></cabecalho>]]></nfseCabecMsg>");
                soapEnvelopeXml.Append(string.Format("<nfseDadosMsg><![CDATA[{0}]]></nfseDadosMsg>", parametros[1]));

                soapEnvelopeXml.Append(string.Format("</ser:{0}>", parametros[0]));
                soapEnvelopeXml.Append("</soapenv:Body>");
                soapEnvelopeXml.Append("</soapenv:Envelope>");

                var webRequest = (HttpWebRequest)HttpWebRequest.Create(GetWsdl());
                webRequest.Headers.Add("SOAPAction", "Execute");
                webRequest.ContentType = "text/xml; charset=\"utf-8\"";
                webRequest.Accept = "text/xml";
                webRequest.Method = "POST";

                // The same certificate that signs the XML is attached as the client certificate of
                // the request. The request stream is closed by the using blocks before the
                // response is read.
                webRequest.ClientCertificates.Add(Certificado);
                using (Stream stm = webRequest.GetRequestStream())
                {
                    using (StreamWriter stmw = new StreamWriter(stm))
                    {
                        stmw.Write(soapEnvelopeXml.ToString());
                    }
                }

                Stream responseStream = webRequest.GetResponse().GetResponseStream();
                string retorno = new StreamReader(responseStream).ReadToEnd();

                XmlDocument document = new XmlDocument();
                document.LoadXml(retorno);

                // The reply's message sits as text inside the SOAP body, so InnerText gives back
                // that inner XML. Line feeds and tabs are removed before it is returned.
                return document.InnerText.Replace("\n", "").Replace("\t", "");
            }
            catch (Exception ex)
            {
                // Any failure, whether network, HTTP or XML parsing, reaches the caller as a plain
                // Exception carrying only the original message.
                throw new Exception(ex.Message);
            }
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // Returns the value of the first Protocolo element, or null if the text cannot be
                // parsed or the lookup throws.
                return XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn), XDocumentUtils.ToXPathElement("Protocolo"));
            }
            catch
            {
                return null;
            }
        }

        private string GetSituacao(object webMethodReturn)
        {
            try
            {
                // Returns the value of the first Situacao element, or null if the text cannot be
                // parsed or the lookup throws. GetMensagensRetorno relies on this null.
                return XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn), XDocumentUtils.ToXPathElement("Situacao"));
            }
            catch
            {
                return null;
            }
        }

        private NFSEConsultar GetNfseConsultar(string cpfCnpj, string inscricaoMunicippal)
        {
            return new NFSEConsultar
            {
                Prestador = new Prestador
                {
                    CPFCNPJ = cpfCnpj,
                    IM = inscricaoMunicippal
                }
            };
        }

        #endregion Methods

        #region Overridden Methods

        protected override string GetWsdl()
        {
            // An address is returned only for the production environment. Any other environment
            // gets an empty string.
            return this.Ambiente == Ambiente.Producao
                       ? "http://gestaoluziania.com.br/prodataws/services/NfseWSService?wsdl"
                       : "";
        }

        protected override void InitializeParameters()
        {
            // These names are stored in the base class. The SOAP operation names actually sent are
            // the ones given by the GetWebMethodParams* methods below.
            this.ServiceName = "NfseWSService";
            this.TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            this.ConsultarWebServiceMethodName = "ConsultarNfsePorRps";
            this.CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Protocolo is taken from NFSETransmitir whenever that object is set, and is an
                // empty string otherwise.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Xml = webMethodReturn.ToString(),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : ""
                };
            }
            catch
            {
                // If reading the messages throws, the result still carries the raw response but no
                // messages and no protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                // The protocol found in the send reply is stored on NFSETransmitir, which is how
                // GetNFSERetorno later reports it.
                NFSETransmitir.Protocolo = GetProtocolo(webMethodReturn);
                if (NFSETransmitir.Protocolo != null)
                {
                    // When a protocol is found, the lot is queried at once and the query reply
                    // replaces the send reply as the result. When no protocol is found, the send
                    // reply is returned unchanged.
                    return CallWebServiceConsultar(new NFSEConsultar { Protocolo = NFSETransmitir.Protocolo });
                }
            }
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { "CancelarNfseRequest", GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new object[] { "ConsultarLoteRpsRequest", GetConsultarNfseLoteRpsEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { "RecepcionarLoteRpsRequest", GetXmlEnviarLoteRpsEnvio() };
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            // CurrentOperation and NFSETransmitir must be set before the call, because building
            // the lot and the follow-up query both read them.
            CurrentOperation = Operation.Transmitir;
            NFSETransmitir = dados;
            return GetNFSERetorno(GetReturnTrasmitir(CallWebServiceRecepcionarLoteRps()));
        }

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            // Cancelling does not touch NFSETransmitir. Any value left there by an earlier
            // transmission still feeds Protocolo in the result.
            CurrentOperation = Operation.Cancelar;
            return GetNFSERetorno(CallWebServiceCancelar(dados));
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            // Setting Consultar makes the lot query take the provider from the given data rather
            // than from NFSETransmitir.
            CurrentOperation = Operation.Consultar;
            return GetNFSERetorno(CallWebServiceConsultar(dados));
        }

        #endregion Overridden Methods
    }
}
