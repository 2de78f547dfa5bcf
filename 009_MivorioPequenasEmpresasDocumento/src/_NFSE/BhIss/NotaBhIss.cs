/*
 * Builds, signs and sends single-RPS NFS-e batches to the municipal ISS SOAP service, and turns
 * the XML replies into NFSERetorno results. Transmitir stores its input in NFSETransmitir, sets
 * process-wide TLS options, sends a fixed header and the signed EnviarLoteRpsEnvio XML, and hands
 * the reply to GetNFSERetorno. NFSETransmitir and Xml are shared state: the XML builders read
 * prestador and tomador data from NFSETransmitir, and the batch builder and reply parser write
 * Xml, which ends up in the result. The overrides give the base class the service and method
 * names, the address and the parameter arrays for transmit, cancel and query. GetReturnTrasmitir,
 * given a send reply, polls the batch status by protocol and then queries the batch.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BhIss.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.BeloHorizonteMgWebService;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utilitarios;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BhIss
{
    /// <summary>
    /// Provider-specific NFS-e client; every request goes to the one NfseWSService, with the header
    /// from GetnfseCabecMsg as its first argument.
    /// </summary>
    sealed class NotaBhIss : NotaEletronicaServico
    {
        /// <summary>
        /// Certificate and environment are passed to the base class. The certificate signs the XML
        /// and is also attached as the TLS client certificate in Transmitir.
        /// </summary>
        public NotaBhIss(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Polls ConsultarSituacaoLoteRps for the given protocol. It stops when the reply's Items
        /// has at least three entries, or after the fifth attempt, whichever comes first.
        /// </summary>
        private void AguardarProcessamentoLote(string protocolo)
        {
            // The counter is raised before each call, so it is 1 on the first attempt and 5 on the
            // last. It also feeds the delay argument below.
            int contador = 0;
            ConsultarSituacaoLoteRpsResposta retorno = null;
            do
            {
                contador++;
                // Each attempt sends the fixed header plus a fresh status query and deserializes
                // the string reply. A reply that cannot be deserialized ends the loop with
                // whatever the deserializer raises.
                retorno = ThreadUtils.WaitAndExecute(() => XmlUtils.Deserializar<ConsultarSituacaoLoteRpsResposta>(GetWebService().ExecuteMethod<string>("ConsultarSituacaoLoteRps", new object[] {
                                                     GetnfseCabecMsg(),
                                                     GetXmlConsultarSituacaoLoteRpsEnvio(protocolo)
                                                 })), contador == 0 ? 0 : 5000);
            }
            while (retorno.Items.Count() < 3 && contador < 5);
        }

        /// <summary>
        /// Fixed version 1.00 header in the nfse.xsd namespace. Every web method in this class
        /// receives it as its first argument.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            return "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"1.00\"><versaoDados>1.00</versaoDados></cabecalho>";
        }

        /// <summary>
        /// Assembles a batch holding exactly one RPS (QuantidadeRps = 1), numbered with the RPS
        /// number and identified by the prestador's CNPJ and municipal registration. The signed XML
        /// is also kept in Xml.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var xmlEnviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    versao = "1.00",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            // Runs before signing, because the signatures are computed from the object as it
            // stands at that moment.
            SetSpecifiedProperty(xmlEnviarLoteRpsEnvio);
            // The RPS is signed first, referencing its InfRps Id. The batch signature over LoteRps
            // Id is computed afterwards, so it covers the RPS together with its signature.
            // Reversing the order would leave the batch signature out of step with its content.
            xmlEnviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(xmlEnviarLoteRpsEnvio.LoteRps.ListaRps[0],
                                                            xmlEnviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            xmlEnviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(xmlEnviarLoteRpsEnvio,
                                                            xmlEnviarLoteRpsEnvio.LoteRps.Id, Certificado);

            // Serialization is given the nfse and xmldsig schema resources. The result is stored
            // in the shared Xml field, which GetNFSERetorno later returns for replies that do not
            // overwrite it.
            Xml = GetXml(xmlEnviarLoteRpsEnvio,
                         new[] { Properties.Resources.BhIss_nfse, Properties.Resources.BhIss_xmldsig_core_schema20020212 });

            return Xml;
        }

        /// <summary>
        /// Status query by protocol. The prestador data comes from NFSETransmitir, so it must
        /// already be set.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            });
        }

        /// <summary>
        /// Overwrites the caller's TipoCancelamento with ServicoNaoConcluido whatever was passed
        /// in. CodigoCancelamento is that enum's integer value as text.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            dados.TipoCancelamento = _NFSE.Resources.Enums.TipoCancelamento.ServicoNaoConcluido;

            var xmlCancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento =
                        new tcInfPedidoCancelamento
                        {
                            Id = "cancel",
                            CodigoCancelamento = ((int) dados.TipoCancelamento).ToString(),
                            IdentificacaoNfse = new tcIdentificacaoNfse
                            {
                                Cnpj = dados.Prestador.CPFCNPJ,
                                InscricaoMunicipal = dados.Prestador.IM,
                                Numero = dados.Numero,
                                CodigoMunicipio = dados.Prestador.CodigoMunicipio
                            }
                        }
                }
            };
            // Only the cancellation request is signed, and its reference is the fixed "cancel" Id
            // set above.
            xmlCancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(xmlCancelarNfseEnvio.Pedido,
                                                                           xmlCancelarNfseEnvio.Pedido
                                                                               .InfPedidoCancelamento.Id, Certificado);
            return GetXml(xmlCancelarNfseEnvio);
        }

        /// <summary>
        /// Reads the protocol from a send reply. ItemsElementName and Items are parallel arrays, so
        /// the index of the Protocolo element name selects the value. When there is no protocol
        /// element, NFSETransmitir.Protocolo becomes empty. When the reply is null, the stored
        /// protocol is returned unchanged.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var enviarLoteRpsResposta = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());
                    var i = Array.IndexOf(enviarLoteRpsResposta.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = i != -1 ? enviarLoteRpsResposta.Items[i].ToString() : string.Empty;
                }
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure is rethrown as a plain Exception whose message is the raw reply
                // text, so the service's answer reaches the caller.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Batch query used after transmission; the prestador comes from the data being sent.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        /// <summary>
        /// The RPS Id joins "rps", the number and the series, e.g. number 15 and series "A" give
        /// "rps15A". Tipo is always 1, and the numeric codes are narrowed to sbyte as the schema
        /// types require.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new[]
            {
                new tcRps
                {
                    InfRps = new tcInfRps
                    {
                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = new tcIdentificacaoRps
                        {
                            Numero = NFSETransmitir.Numero,
                            Serie = NFSETransmitir.Serie,
                            Tipo = 1
                        },
                        DataEmissao =
                            new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,
                                         NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour,
                                         NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        /// <summary>
        /// CPF or CNPJ is chosen by length: 11 digits gives Cpf, 14 gives Cnpj. The tomador's
        /// municipal registration is sent only when RetemIss is set, and is null otherwise.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Tomador.RetemIss ? NFSETransmitir.Tomador.IM : null
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// The prestador identification repeated inside the RPS.
        /// </summary>
        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// The service municipality is the tomador's only when NumeroTributacaoIssqn is 2 and the
        /// two codes differ. Example: tomador 111, prestador 222 and value 2 give 111; any other
        /// value gives 222.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio =
                    NFSETransmitir.Servico.NumeroTributacaoIssqn == 2
                        ? NFSETransmitir.Tomador.CodigoMunicipio != NFSETransmitir.Prestador.CodigoMunicipio
                              ? NFSETransmitir.Tomador.CodigoMunicipio
                              : NFSETransmitir.Prestador.CodigoMunicipio
                        : NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = UtilitariosTexto.removeCaracteresEspeciais(NFSETransmitir.Servico.Discriminacao),
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse - NFSETransmitir.Servico.DescontoIncondicionado,
                    DescontoIncondicionadoSpecified = NFSETransmitir.Servico.DescontoIncondicionado > 0,
                    DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                }
            };
        }

        /// <summary>
        /// Groups service messages by code. Repeated codes are joined with CRLF, e.g. two E10
        /// entries give "m1\r\nCorreção: c1\r\nm2\r\nCorreção: c2". For NFS-e lists, cancellation
        /// results or bare item arrays, the raw reply goes into Xml instead and the dictionary
        /// stays empty.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dictionary = new Dictionary<string, string>();

            var itens = GetItens(webMethodReturn.ToString());

            if (itens is ListaMensagemRetorno)
            {
                foreach (
                    var mensagemRetorno in
                        ((ListaMensagemRetorno)itens).MensagemRetorno
                         .ToList())
                {
                    // Per-operation messages carry a correction text; the batch variant below
                    // carries only the message.
                    dictionary[mensagemRetorno.Codigo] = (dictionary.TryGetValue(mensagemRetorno.Codigo, out var anterior) ? anterior + "\r\n" : "") +
                                   string.Format("{0}\r\nCorreção: {1}", mensagemRetorno.Mensagem,
                                                 mensagemRetorno.Correcao);
                }
            }
            else if (itens is ListaMensagemRetornoLote)
            {
                foreach (
                    var mensagemRetorno in
                        ((ListaMensagemRetornoLote)itens).MensagemRetorno
                         .ToList())
                {
                    dictionary[mensagemRetorno.Codigo] = (dictionary.TryGetValue(mensagemRetorno.Codigo, out var anterior) ? anterior + "\r\n" : "") +
                                   mensagemRetorno.Mensagem;
                }
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse ||
                     itens is RetCancelamento)
            {
                Xml = webMethodReturn.ToString();
            }
            else if (itens is object[])
            {
                Xml = webMethodReturn.ToString();
            }

            return dictionary;
        }

        /// <summary>
        /// Picks the reply type by searching the text for its root element name. Any reply matching
        /// none of the three names is deserialized as CancelarNfseResponse, which fails if the text
        /// is something else.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;

            if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).Items;

            if (xmlWebMethodReturn.Contains("ConsultarSituacaoLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarSituacaoLoteRpsResposta>(xmlWebMethodReturn).Items;

            return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        /// <summary>
        /// Names the base class uses to invoke the proxy's methods.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
        }

        /// <summary>
        /// Production uses the production host; every other environment uses the homologation host.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                       ? "https://bhissdigital.pbh.gov.br/bhiss-ws/nfse?wsdl"
                       : "https://bhisshomologa.pbh.gov.br/bhiss-ws/nfse?wsdl";
        }

        /// <summary>
        /// With a protocol, it waits for processing and returns the raw ConsultarLoteRps reply.
        /// Without one, the send reply itself is returned.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = GetProtocolo(webMethodReturn);
            if (!string.IsNullOrEmpty(protocolo))
            {
                AguardarProcessamentoLote(protocolo);
                return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", new object[] {
                    GetnfseCabecMsg(),
                    GetConsultarLoteRpsEnvio(protocolo)
                });
            }
            return webMethodReturn;
        }

        /// <summary>
        /// Building the batch XML here also refreshes the shared Xml field.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] {
                GetnfseCabecMsg(),
                GetXmlEnviarLoteRpsEnvio()
            };
        }

        /// <summary>
        /// The cancellation data is taken from dados, not from NFSETransmitir.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] {
                GetnfseCabecMsg(),
                GetXmlCancelarNfseEnvio(dados)
            };
        }

        /// <summary>
        /// The query XML and GetNFSERetorno both read NFSETransmitir. It is therefore created when
        /// absent and filled with the query's protocol and prestador before the parameters are
        /// built.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new _NFSE.Resources.Class.NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] {
                GetnfseCabecMsg(),
                ConsultarLoteRpsEnvio(dados.Protocolo)
            };
        }

        /// <summary>
        /// Same structure as GetConsultarLoteRpsEnvio; used on the query path.
        /// </summary>
        private string ConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio {
                Prestador = new tcIdentificacaoPrestador {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        /// <summary>
        /// For a send reply, the protocol is extracted first so it appears in the result. Xml is
        /// either the value the message parser just set or the XML left from the last build.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                if (NFSETransmitir != null && webMethodReturn.ToString().Contains("EnviarLoteRpsResposta"))
                    GetProtocolo(webMethodReturn);
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// Changes process-wide ServicePointManager settings, so they also apply to other HTTPS
        /// connections made later by the process. The callback accepts a server certificate only
        /// when there are no SSL policy errors.
        /// </summary>
        private void DefinirProtocolosTlsSsl()
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 | SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            ServicePointManager.ServerCertificateValidationCallback = delegate(object s, X509Certificate c, X509Chain x, SslPolicyErrors e)
            {
                return e == SslPolicyErrors.None;
            };
            ServicePointManager.Expect100Continue = true;
        }

        /// <summary>
        /// NFSETransmitir is assigned first because the XML builders read from it.
        /// </summary>
        public override NFSERetorno Transmitir(_NFSE.Resources.Class.NFSETransmitir dados)
        {
            NFSETransmitir = dados;

            DefinirProtocolosTlsSsl();
            var nfseWsService = new NfseWSService();
            // The proxy is pointed at the address from GetWsdl, and the certificate is attached
            // for client authentication.
            nfseWsService.Url = GetWsdl();
            nfseWsService.UseDefaultCredentials = true;
            nfseWsService.ClientCertificates.Add(Certificado);
            
            // The header and the signed batch are sent synchronously; the reply goes straight to
            // GetNFSERetorno.
            var webMethodReturn = nfseWsService.RecepcionarLoteRps(GetnfseCabecMsg(),
                GetXmlEnviarLoteRpsEnvio());

            return GetNFSERetorno(webMethodReturn);
        }
    }
}
