/*
 * Builds, signs and sends single-RPS service-invoice batches to a municipal SOAP web service, and
 * turns its replies into results. The base class drives the flow through the overridden hooks.
 * InitializeParameters names the web methods. The GetWebMethodParams methods supply a fixed header
 * plus the request XML. GetReturnTrasmitir and GetNFSERetorno process the raw reply. The outgoing
 * batch is built from the shared NFSETransmitir state by a chain of Get methods, from the envelope
 * down to provider, taker, service and values. Replies are read with plain string searches after
 * TratarXmlRetorno strips the namespace prefix and unescapes markup. After a send, the returned
 * protocol is stored on NFSETransmitir and the batch status is polled up to three times.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfsePortoVelho
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics.CodeAnalysis;
    using System.Linq;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfsePortoVelho.Resources.Class;
    using System.Security.Cryptography.X509Certificates;
    using Properties;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;
    using Mivorio.PequenasEmpresas.Utils;

    /// <summary>
    /// All hooks read or write the inherited NFSETransmitir instance, so the protocol and provider
    /// set during a send or query are what later steps, such as GetNFSERetorno, report.
    /// </summary>
    public class NotaPortoVelho : NotaEletronicaServico
    {
        public NotaPortoVelho(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }

        /// <summary>
        /// Only the send path passes these schemas to GetXml; the query and cancel requests are
        /// serialized without them.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[]
            {
                Properties.Resources.Prodata_nfse,
                Properties.Resources.Prodata_xmldsig_core_schema20020212
            };
        }

        #region Enviar Rps
        /// <summary>
        /// Outer envelope of the send request; its Signature is filled later in
        /// GetXmlEnviarLoteRpsEnvio, after the inner RPS is signed.
        /// </summary>
        private EnviarLoteRpsEnvio GetEnviarLoteRps()
        {
            return new EnviarLoteRpsEnvio
            {
                LoteRps = GetLoteRps()
            };
        }

        /// <summary>
        /// The batch carries exactly one RPS, so QuantidadeRps is fixed at 1 to match the
        /// one-element array from GetListaRps. Id "lote" is the reference the envelope signature
        /// points to. The document type is chosen by length: a 14-digit number is sent as Cnpj, and
        /// an 11-digit one (not more than 11) as Cpf.
        /// </summary>
        private tcLoteRps GetLoteRps()
        {
            return new tcLoteRps
            {
                Id = "lote",
                versao = "2.01",
                NumeroLote = NFSETransmitir.Numero,
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName =
                        NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                CodigoDistrito = 1,
                QuantidadeRps = 1,
                ListaRps = GetListaRps()
            };
        }

        /// <summary>
        /// Dates are cut to their Date part, so only the day is sent. IncentivoFiscal becomes 1
        /// only for OptanteSimplesNacionalInicioAtividade and 2 for any other value. The RPS Id
        /// joins "rps", the number and the series: number 15 with series "A" gives "rps15A". That
        /// Id is the reference used when the RPS is signed.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Competencia = NFSETransmitir.DataCompetencia.Date,
                        Servico = GetServico(),
                        Prestador = GetIdentificacaoPrestador(),
                        Tomador = GetDadosTomador(),
                        OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
                        RegimeEspecialTributacao = (sbyte) NFSETransmitir.RegimeEspecialTributacao,
                        IncentivoFiscal = NFSETransmitir.IncentivoFiscal == IncentivoFiscal.OptanteSimplesNacionalInicioAtividade ? (sbyte)1 : (sbyte)2,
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

        /// <summary>
        /// Copies the taker's name, address and contact from NFSETransmitir.Tomador; the country
        /// code is the only field turned into a string here.
        /// </summary>
        private tcDadosTomador GetDadosTomador()
        {
            var tomador = new tcDadosTomador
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
                    Cep = NFSETransmitir.Tomador.Endereco.CEP
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
            return tomador;
        }

        /// <summary>
        /// An empty municipal registration is sent as null rather than an empty string; any other
        /// value, null included, is passed through unchanged.
        /// </summary>
        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName =
                        NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Tomador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Tomador.IM != "" ? NFSETransmitir.Tomador.IM : null,
                CodigoDistrito = 1
            };
        }

        /// <summary>
        /// Same provider identity as the batch header, plus the district code that the batch header
        /// also fixes at 1.
        /// </summary>
        private tcIdentificacaoPrestador GetIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    ItemElementName =
                        NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                CodigoDistrito = 1
            };
        }

        /// <summary>
        /// IssRetido maps Nao to 2 and every other value to 1. ResponsavelRetencao is set to 1 only
        /// when the ISS is withheld (Sim). MunicipioIncidencia reuses the place-of-service
        /// municipality code.
        /// </summary>
        private tcDadosServico GetServico()
        {
            var servico = new tcDadosServico
            {
                Valores = GetValoresDeclaracaoServico(),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                IssRetido = NFSETransmitir.Servico.IssRetido == Confirmacao.Nao ? (sbyte)2 : (sbyte)1,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,
            };
            if (NFSETransmitir.Servico.IssRetido == Confirmacao.Sim)
            {
                servico.ResponsavelRetencao = 1;
            }
            return servico;
        }

        /// <summary>
        /// Every optional amount is flagged as Specified, so each one is serialized even when it is
        /// zero. Aliquota is scaled by 100: a stored 0.05 is sent as 5.
        /// </summary>
        private tcValoresDeclaracaoServico GetValoresDeclaracaoServico()
        {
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
                ValorIrSpecified = true
            };
        }

        #endregion

        #region Transmitir

        /// <summary>
        /// Returns the Retorno built by DeserializarRetornoXml, typed as object.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            return DeserializarRetornoXml(xmlWebMethodReturn);
        }

        /// <summary>
        /// A reply that already arrives as a dictionary is returned as is. Otherwise the cleaned
        /// reply text is parsed, and each MensagemRetorno becomes an entry keyed by its code. The
        /// text is the message, a line break, then "Correção: " and the correction. For example,
        /// two replies with code E10 end up in one entry separated by a newline.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var alertas = webMethodReturn as Dictionary<string, string>;

            if (alertas != null)
                return alertas;

            alertas = new Dictionary<string, string>();
            var itens = GetItens(TratarXmlRetorno(webMethodReturn.ToString()));
            var retornoLoteRps = (Retorno)itens;

            if (retornoLoteRps != null && retornoLoteRps.Mensagens.Count > 0)
            {
                foreach (var msgRetorno in retornoLoteRps.Mensagens)
                {
                    // Messages with a repeated code are joined under the same key.
                    alertas[msgRetorno.Codigo] = (alertas.TryGetValue(msgRetorno.Codigo, out var anterior) ? anterior + Environment.NewLine : "") +
                        string.Format("{0}{2}Correção: {1}", msgRetorno.Mensagem, msgRetorno.Correcao,
                            Environment.NewLine);
                }
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
                Xml = TratarXmlRetorno(webMethodReturn.ToString());
            else if (itens is tcConfirmacaoCancelamento)
                Xml = TratarXmlRetorno(webMethodReturn.ToString());
            
            // With no messages the reply counts as successful, and its cleaned XML is kept in Xml
            // for the caller.
            if(!alertas.Any())
                Xml = TratarXmlRetorno(webMethodReturn.ToString());
            return alertas;
        }

        /// <summary>
        /// Public so callers can clean a raw reply before using ObterConteudoTagXml on it.
        /// </summary>
        public string TratarXmlRetorno(string xml)
        {
            // The namespace prefix is stripped and the escaped markup is unescaped, so the
            // plain-text tag searches below can match. For example, "&lt;ns2:Protocolo&gt;"
            // becomes "<Protocolo>".
            return xml.Replace("ns2:", "").Replace(":ns2", "")
                .Replace("&lt;", "<")
                .Replace("&gt;", ">")
                .Replace("<?xml version=\"1.0\" encoding=\"UTF-8\"?>", "");
        }

        /// <summary>
        /// DataHora is set only when the tag's text parses as a date. Sucesso is false only when
        /// the tag's text is exactly "false", so a missing tag (empty text) yields true. Each
        /// MensagemRetorno block is cut out and parsed on its own, so the tag lookups in
        /// MontarObjetoXml see one message at a time.
        /// </summary>
        private Retorno DeserializarRetornoXml(string retornoXml)
        {
            var retorno = new Retorno();

            DateTime dataHoraRetorno;
            if (DateTime.TryParse(ObterConteudoTagXml(retornoXml, "<DataHora>"), out dataHoraRetorno))
                retorno.DataHora = dataHoraRetorno;

            retorno.Sucesso = (ObterConteudoTagXml(retornoXml, "<Sucesso>") == "false" ? 0 : 1) != 0;

            while (retornoXml.Contains("<MensagemRetorno>"))
            {
                // The slice runs from the opening tag through the end of its closing tag. Removing
                // that slice drops both tags, so each pass finds the next message and the loop ends.
                var inicio = retornoXml.IndexOf("<MensagemRetorno>");
                // The closing tag's length is added so the slice includes the closing tag as well
                // as the opening one.
                var fim = retornoXml.IndexOf("</MensagemRetorno>", inicio) + "</MensagemRetorno>".Length;
                var totalCaracteres = fim - inicio;

                retorno.Mensagens.Add(MontarObjetoXml(retornoXml.Substring(inicio, totalCaracteres)));
                retornoXml = retornoXml.Remove(inicio, totalCaracteres);
            }

            return retorno;
        }

        /// <summary>
        /// Each field is empty when its tag is absent from the message block.
        /// </summary>
        private MensagemRetorno MontarObjetoXml(string retonoXml)
        {
            return new MensagemRetorno
            {
                Codigo = ObterConteudoTagXml(retonoXml, "<Codigo>"),
                Mensagem = ObterConteudoTagXml(retonoXml, "<Mensagem>"),
                Correcao = ObterConteudoTagXml(retonoXml, "<Correcao>"),
            };
        }

        /// <summary>
        /// The tag must be passed with its angle brackets, since the closing tag is made by turning
        /// "&lt;" into "&lt;/". The first opening tag and the first closing tag in the string are
        /// used. For "&lt;Codigo&gt;E4&lt;/Codigo&gt;" with "&lt;Codigo&gt;", inicio is 0 and fim
        /// is 10. The substring "&lt;Codigo&gt;E4" loses the tag and returns "E4". When the opening
        /// tag is missing, the result is an empty string.
        /// </summary>
        public string ObterConteudoTagXml(string retornoXml, string nomeTag)
        {
            if (retornoXml.Contains(nomeTag))
            {
                // Pegar indexOf de onde vai começar a pegar
                var inicio = retornoXml.IndexOf(nomeTag);
                // Pegar o indexOf de onde vai terminar de pegar
                var fim = retornoXml.IndexOf(nomeTag.Replace("<", "</"));
                // Pegar a substring
                var result = retornoXml.Substring(inicio, fim - inicio).Replace(nomeTag, "");
                // Retorna o resultado
                return result;
            }

            return "";
        }

        /// <summary>
        /// Order matters. SetSpecifiedProperty runs before any signing. The RPS is signed by its
        /// own Id first, so its signature is already inside the batch when the envelope is signed
        /// by the batch Id "lote". GetXml then serializes the result.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var envio = GetEnviarLoteRps();
            SetSpecifiedProperty(envio);
            envio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(envio.LoteRps.ListaRps[0],
                envio.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Rps.Id, Certificado);
            envio.Signature = XmlUtils.GetSignature<SignatureType>(envio, envio.LoteRps.Id, Certificado);
            return GetXml(envio, GetSchemas());
        }

        /// <summary>
        /// Fixed header sent as the first SOAP argument of every call (send, query, cancel and each
        /// status poll); it declares version 2.00 while the batch itself is built as 2.01.
        /// </summary>
        private string GetCabecalho()
        {
            var auxxml = new System.Text.StringBuilder();
            auxxml.Append(
                "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"2.00\"><versaoDados>2.00</versaoDados></cabecalho>");
            return auxxml.ToString();
        }

        /// <summary>
        /// During a send the provider comes from NFSETransmitir, which carries the registration
        /// number. Otherwise it comes from the query argument. This matters because
        /// GetConsultaSituacaoLoteRPS passes a Prestador with only the document number. No district
        /// code is set here, unlike the send and cancel paths.
        /// </summary>
        private string GetConsultarNfseLoteRpsEnvio(NFSEConsultar nfseConsultar)
        {
            tcIdentificacaoPrestador prestador;
            if (CurrentOperation == Operation.Transmitir)
            {
                prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        ItemElementName =
                        NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                        Item = NFSETransmitir.Prestador.CPFCNPJ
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
                        ItemElementName =
                           nfseConsultar.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                        Item = nfseConsultar.Prestador.CPFCNPJ
                    },
                    InscricaoMunicipal = nfseConsultar.Prestador.IM
                };
            }

            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Protocolo = nfseConsultar.Protocolo,
                Prestador = prestador
            };

            return GetXml(consultarLoteRpsEnvio);
        }

        /// <summary>
        /// Builds the status query used while waiting for a sent batch, with the protocol and the
        /// provider's document number only.
        /// </summary>
        private string GetConsultaSituacaoLoteRPS(string protocolo)
        {
            var nfseConsulta = new NFSEConsultar
            {
                Protocolo = protocolo,
                Prestador = new Prestador
                {
                    CPFCNPJ = NFSETransmitir.Prestador.CPFCNPJ
                }
            };

            return GetConsultarNfseLoteRpsEnvio(nfseConsulta);
        }

        /// <summary>
        /// The cancellation code is fixed at 2, and Id "cancel" is the reference the signature
        /// covers.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var pedido = new CancelarNfseEnvio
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
                                ItemElementName = dados.Prestador.CPFCNPJ.Length > 11
                                    ? ItemChoiceType.Cnpj
                                    : ItemChoiceType.Cpf,
                                Item = dados.Prestador.CPFCNPJ
                            },
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoDistrito = 1

                        },
                        CodigoCancelamento = 2,
                        Id = "cancel"
                    }
                }
            };
            // Specified flags are set before signing, and the signed Pedido is then placed in a
            // fresh envelope for serialization.
            SetSpecifiedProperty(pedido);
            pedido.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(pedido.Pedido,
                pedido.Pedido.InfPedidoCancelamento.Id, Certificado);

            return GetXml(new CancelarNfseEnvio { Pedido = pedido.Pedido });
        }

        /// <summary>
        /// Everything up to and including "&lt;Protocolo&gt;" (11 characters) is removed, then line
        /// breaks and the trailing closing tags. For example,
        /// "...&lt;Protocolo&gt;123&lt;/Protocolo&gt;&lt;/EnviarLoteRpsResposta&gt;" yields "123".
        /// When the tag is absent, Protocolo keeps its previous value. Any exception is rethrown
        /// with the raw reply as its message.
        /// </summary>
        private void GetProtocolo(object webMethodReturn)
        {
            try
            {
                var xmlRetorno = TratarXmlRetorno(webMethodReturn.ToString());
                if (xmlRetorno.Contains("<Protocolo>"))
                {
                    NFSETransmitir.Protocolo =
                        xmlRetorno
                            .Remove(0, (xmlRetorno.IndexOf("<Protocolo>") + 11))
                            .Replace("\r\n", "")
                            .Replace("</Protocolo></EnviarLoteRpsResposta>", "");
                }
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }

        }

        #endregion

        #region Sobrescritas

        /// <summary>
        /// Chooses the production endpoint only for Ambiente.Producao; any other environment uses
        /// the homologation endpoint.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                ? "http://www.semfazonline.com/nfse/NfseWSService?wsdl"
                : "http://homologacao.semfazonline.com/nfse/NfseWSService?wsdl";
        }

        /// <summary>
        /// Method names the base class invokes for send, query and cancel;
        /// ConsultarWebServiceMethodName is also used directly by the status polling.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// If building the messages throws, the result carries only the raw reply XML and no
        /// messages or protocol.
        /// </summary>
        [SuppressMessage("ReSharper", "CatchAllClause")]
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Xml = webMethodReturn.ToString(),
                    Protocolo = (NFSETransmitir != null && NFSETransmitir.Protocolo != null)
                                    ? NFSETransmitir.Protocolo
                                    : ""
                };
            }
            catch
            {
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }

        /// <summary>
        /// After a successful protocol read, the send reply is replaced by the status-query reply.
        /// GetNFSERetorno then reports the batch processing messages instead of the receipt. A null
        /// reply is returned unchanged.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                GetProtocolo(webMethodReturn);

                if (NFSETransmitir.Protocolo != null)
                    webMethodReturn = AguardarProcessamentoLote(NFSETransmitir.Protocolo);
            }

            return webMethodReturn;
        }

        /// <summary>
        /// Queries the batch status up to three times, repeating while the reply is empty or
        /// contains "E178". The first call waits 10000 before running and later ones wait 5000. The
        /// last reply is returned even if it still contains E178.
        /// </summary>
        private string AguardarProcessamentoLote(string protocolo)
        {
            // Contadores de checagem -----------------------------------          
            var countValidacao = 0;
            string retorno = null;
            while ((string.IsNullOrEmpty(retorno) || retorno.Contains("E178")) && countValidacao < 3)
            {
                countValidacao++;
                retorno = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, GetCabecalho(), GetConsultaSituacaoLoteRPS(protocolo)), countValidacao == 1 ? 10000 : 5000);
                
            }

            return retorno;
        }

        /// <summary>
        /// The cancel call takes the shared header followed by the signed cancellation request.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetCabecalho(), GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// The protocol and provider are copied into NFSETransmitir, creating it if needed, so
        /// GetNFSERetorno can report the protocol for a query.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetCabecalho(), GetConsultarNfseLoteRpsEnvio(dados) };
        }

        /// <summary>
        /// The send call takes the shared header followed by the signed batch, so the batch is
        /// rebuilt and re-signed on each call.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetCabecalho(), GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// A new web service object is created on each call, including on each status poll.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapPortoVelhoWebService(Ambiente, Certificado);
        }
        #endregion
        /// <summary>
        /// Parsed form of a reply. Mensagens starts as an empty list so DeserializarRetornoXml can
        /// add to it directly.
        /// </summary>
        private class Retorno
        {
            public DateTime DataHora { get; set; }
            public bool Sucesso { get; set; }
            public string Protocolo { get; set; }
            public List<MensagemRetorno> Mensagens { get; set; } = new List<MensagemRetorno>();
        }

        /// <summary>
        /// One message block from a reply, with each field filled by MontarObjetoXml and empty when
        /// its tag is missing.
        /// </summary>
        private class MensagemRetorno
        {
            public string Codigo { get; set; }
            public string Mensagem { get; set; }
            public string Correcao { get; set; }
        }
    }
}
