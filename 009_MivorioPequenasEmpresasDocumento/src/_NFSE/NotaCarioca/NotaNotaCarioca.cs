/*
 * Builds, signs and sends the XML messages for Rio de Janeiro service invoices, then turns the web
 * service replies into an NFSERetorno. The base class drives the calls and takes the WSDL, method
 * names and parameter arrays from the overrides here. Transmission builds a batch with one RPS and
 * signs both the RPS and the batch. GetReturnTrasmitir then reads the protocol, polls the batch
 * status, and replaces the reply with the ConsultarLoteRps result. The builders and reply handlers
 * share NFSETransmitir for the invoice data and protocol, and Xml for the last generated or raw
 * XML.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaCarioca.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaCarioca
{
    /// <summary>
    /// Representa uma nota fiscal de serviços Eletrônica - Prefeitura Rio de Janeiro
    /// </summary>
    internal sealed class NotaNotaCarioca : NotaEletronicaServico
    {
        /// <summary>
        ///     Inicializa uma nova instancia da classe NotaNotaCarioca
        /// </summary>
        public NotaNotaCarioca(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #region private methods

        /// <summary>
        ///     Função que gera o XML de envio do lote para transmissão.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            // The batch Id is "lote" plus the invoice number, so number 15 gives "lote15", and the
            // batch signature below references this Id. QuantidadeRps is fixed at 1 because
            // GetListaRps builds a one-element list.
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote" + NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                    NumeroLote =  NFSETransmitir.Numero,
                    QuantidadeRps = 1

                }
            };

            // Runs before either signature is computed, so both signatures are taken over the
            // object as it stands after this step.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The RPS is signed over its InfRps Id before the batch is signed, so the RPS
            // signature is already set on the object when the batch signature is built.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = enviarLoteRpsEnvio.LoteRps.ListaRps[0].GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id,
                                                                                                           Certificado);

            enviarLoteRpsEnvio.Signature = enviarLoteRpsEnvio.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.Id, Certificado);

            // The XML is kept in Xml as well as returned, because GetNFSERetorno later chooses
            // between this stored value and the raw reply.
            Xml = GetXml(enviarLoteRpsEnvio);
            return Xml;
        }

        /// <summary>
        ///     Função que gera o XML de envio do lote para cancelamento.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // Cancelar Nota
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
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

            // The signature references the fixed Id "cancel" set on InfPedidoCancelamento above.
            // CodigoCancelamento is the enum's integer value as text, so a value of 2 is sent as
            // "2".
            cancelarNfseEnvio.Pedido.Signature = (cancelarNfseEnvio.Pedido.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado));

            // Unlike transmission, the cancellation XML is returned without being stored in Xml.
            return GetXml<CancelarNfseEnvio>(cancelarNfseEnvio);
        }

        /// <summary>
        /// Builds the unsigned batch-status request. The provider identity is read from
        /// NFSETransmitir, so that object and its Prestador must be set first, either by
        /// transmission or by GetWebMethodParamsConsultar.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                    {
                        Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                        InscricaoMunicipal = NFSETransmitir.Prestador.IM
                    }
            };

            return GetXml<ConsultarSituacaoLoteRpsEnvio>(consultarSituacaoLoteRpsEnvio);
        }

        /// <summary>
        /// Same shape as the status request, but for ConsultarLoteRps. GetWebMethodParamsConsultar
        /// sends it, and GetReturnTrasmitir reaches it through that method.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };

            return GetXml<ConsultarLoteRpsEnvio>(consultarLoteRpsEnvio);
        }

        /// <summary>
        /// Deserializes a batch-send reply and stores the Protocolo it contains, or an empty string
        /// if there is none. A null reply leaves the current Protocolo as it is, and any failure
        /// inside is rethrown as an Exception whose message is the raw reply text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var loteReposta = webMethodReturn.ToString().Deserializar<EnviarLoteRpsResposta>();

                    // Items and ItemsElementName are parallel arrays. The position of the
                    // Protocolo name in one gives the position of its value in the other, and -1
                    // means no protocol was returned.
                    var i = Array.IndexOf(loteReposta.ItemsElementName, ItemsChoiceType3.Protocolo);

                    NFSETransmitir.Protocolo = i != -1 ? loteReposta.Items[i].ToString() : string.Empty;
                }
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        #region Geração do XML

        /// <summary>
        /// Builds the one-element RPS array sent in the batch. The InfRps Id is "rps" followed by
        /// the number and series with no separator, and this is the Id the RPS signature
        /// references.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            var listaRps = new[]{
                                new tcRps{
                                    // DataEmissao is rebuilt from its parts down to seconds, which
                                    // drops fractional seconds and gives a DateTime of unspecified
                                    // kind. Tipo is fixed at 1.
                                    InfRps = new tcInfRps
                                    {
                                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                                        IdentificacaoRps = new tcIdentificacaoRps{Numero = NFSETransmitir.Numero, Serie = NFSETransmitir.Serie, Tipo = 1},
                                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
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
            return listaRps;
        }

        /// <summary>
        /// The document type is chosen by length: more than 11 characters is sent as Cnpj, so 14
        /// digits means Cnpj and 11 means Cpf. CPFCNPJ must therefore be non-null. The CEP goes
        /// through Convert.ToInt32, so text such as "20000-000" throws and a null CEP becomes 0.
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
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// Sends the same CNPJ and municipal registration used by the status and batch queries.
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
        /// ValorServicos is the service value minus the unconditional discount, so 1000 minus 50
        /// gives 950. OutrasRetencoes is sent only when the taker's DescontaRetencaoTotalNF flag is
        /// set and the value is positive. Otherwise it is 0 and its Specified flag is false, so
        /// XmlSerializer leaves the element out.
        /// </summary>
        private tcDadosServico GetServico()
        {
            var dadosServico = new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                Valores =
                    new tcValores
                    {
                        BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                        IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                        ValorServicos = NFSETransmitir.Servico.ValorServico - NFSETransmitir.Servico.DescontoIncondicionado,
                        ValorIr = NFSETransmitir.Servico.ValorIr,
                        ValorIss = NFSETransmitir.Servico.ValorIss,
                        ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                        ValorPis = NFSETransmitir.Servico.ValorPis,
                        ValorCofins = NFSETransmitir.Servico.ValorCofins,
                        ValorInss = NFSETransmitir.Servico.ValorInss,
                        ValorCsll = NFSETransmitir.Servico.ValorCsll,
                        Aliquota = NFSETransmitir.Servico.Aliquota,
                        OutrasRetencoes = NFSETransmitir.Tomador.DescontaRetencaoTotalNF && NFSETransmitir.Servico.OutrasRetencoes > 0 ? NFSETransmitir.Servico.OutrasRetencoes : 0,
                        OutrasRetencoesSpecified = NFSETransmitir.Tomador.DescontaRetencaoTotalNF && NFSETransmitir.Servico.OutrasRetencoes > 0
                    }
            };
            // Overwrites the CodigoMunicipio set in the initializer according to the nature of the
            // operation.
            switch ((int)NFSETransmitir.NaturezaOperacao)
            {
                // For taxation outside the municipality, a positive place-of-service code wins.
                // Otherwise the taker's municipality code is used, so with a place-of-service code
                // of 0 the taker's code is sent.
                case (int)NaturezaOperacao.Tributacao_Fora_Municipio: 
                    if (NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico > 0)
                    {
                        dadosServico.CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
                    }
                    else
                    {
                        dadosServico.CodigoMunicipio = NFSETransmitir.Tomador.CodigoMunicipio;
                    }
                    break;
                // Every other nature keeps the provider's municipality, the same value the
                // initializer already set.
                default:
                    dadosServico.CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio;
                    break;

            }

            return dadosServico;
        }
        #endregion

        /// <summary>
        /// Collects each MensagemRetorno into a map from Codigo to "Mensagem Correção: Correcao".
        /// When codes repeat, only the first message for that code is kept.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            var retorno = webMethodReturn.ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));
            foreach (var notificacao in retorno)


                if (!mensagens.ContainsKey(notificacao.GetNodeValue("Codigo".ToXPathElement(false))))
                    mensagens.Add(notificacao.GetNodeValue("Codigo".ToXPathElement(false)), notificacao.GetNodeValue("Mensagem".ToXPathElement(false)) + " Correção: " +
                                                                                            notificacao.GetNodeValue("Correcao".ToXPathElement(false)));

            // Side effect: when the reply carries no messages, Xml is replaced by the raw reply
            // text. GetNFSERetorno calls this method twice and relies on the first call having
            // run.
            if (!mensagens.Any())
                Xml = webMethodReturn.ToString();

            return mensagens;
        }

        /// <summary>
        /// Polls the batch status up to 10 times. The attempt counter is already 1 at the first
        /// call, so every call waits 5000 ms first. Polling stops early when the response is null,
        /// when Items has fewer than two elements, or when Items[1] parses to 3 or more. A non-numeric Items[1] makes
        /// int.Parse throw.
        /// </summary>
        private void AguardarProcessamentoLote(string protocolo)
        {
            var tentativas = 0;
            ConsultarSituacaoLoteRpsResposta loteRpsReposta = null;

            do
            {
                tentativas++;
                // Each attempt rebuilds the status request and deserializes the reply. The
                // responses are discarded once the loop ends, so the only effect of this method is
                // the delay before the caller queries the batch.
                loteRpsReposta =
                    ThreadUtils.WaitAndExecute(
                                               () => GetWebService().ExecuteMethod<string>("ConsultarSituacaoLoteRps",  
                                                                                     GetXmlConsultarSituacaoLoteRpsEnvio(protocolo)).
                                                      Deserializar<ConsultarSituacaoLoteRpsResposta>(),
                                                      tentativas == 0 ? 0 : 5000);
            } while ((loteRpsReposta != null && loteRpsReposta.Items.Length > 1 &&
                      (int.Parse(loteRpsReposta.Items[1].ToString())) < 3) &&
                     tentativas < 10);
        }

        #endregion

        #region Overrides of NotaEletronica

        /// <summary>
        ///     Retorna o WSDL correto para o web service desejado
        /// </summary>
        protected override string GetWsdl()
        {
            // Any environment other than Producao uses the homologation endpoint.
            return Ambiente == Ambiente.Producao
                       ? "https://notacarioca.rio.gov.br/WSNacional/nfse.asmx?wsdl"
                       : "https://homologacao.notacarioca.rio.gov.br/WSNacional/nfse.asmx?wsdl";
        }

        /// <summary>
        ///     Inicializa os parametros de comunicação com o webservice.
        /// </summary>
        protected override void InitializeParameters()
        {
            // The base class uses these names for transmit, query and cancel.
            // ConsultarSituacaoLoteRps is called by name directly in this class.
            ServiceName = "Nfse";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        ///     Valida se a mensagem possui erro e retorna os erros retornados pelo web service.
        /// </summary>
        /// <param name="webMethodReturn">Retorno do objeto do método web service consumido</param>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            // Object initializer members are evaluated in order, so Mensagens runs first and may
            // set Xml to the raw reply before the Xml member is computed. The raw reply is used
            // when there is no stored Xml, or the operation is Consultar, and there are no
            // messages; otherwise the stored Xml is kept. If anything throws, for example because
            // the reply is not XML, only the raw text is returned.
            try
            {
                // A numeric protocol is rewritten through long, so "00123" becomes "123".
                // Non-numeric text is left unchanged.
                long protocolo;
                if (NFSETransmitir != null && long.TryParse(NFSETransmitir.Protocolo, out protocolo))
                    NFSETransmitir.Protocolo = protocolo.ToString();

                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = (string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar) && GetMensagensRetorno(webMethodReturn).Count <= 0 ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()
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
        ///     Função que obtem o retorno gerado pelo método de transmissão do web service da receita do estado.
        /// </summary>
        /// <param name="webMethodReturn">String de retorno gerada pelo método de trasmissão.</param>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A null reply keeps whatever Protocolo was already set. A reply without a Protocolo
            // node may clear it, which skips the follow-up query.
            if (webMethodReturn != null)
                NFSETransmitir.Protocolo = webMethodReturn.ToXDocument().GetNodeValue("Protocolo".ToXPathElement(false));

            // With a protocol present, the method waits for processing and replaces the return
            // value with the ConsultarLoteRps reply. The caller therefore receives the batch query
            // result instead of the send acknowledgement.
            if (!string.IsNullOrWhiteSpace(NFSETransmitir.Protocolo))
            {
                var dados = new NFSEConsultar
                {
                    Prestador = NFSETransmitir.Prestador,
                    Protocolo = NFSETransmitir.Protocolo
                };

                AguardarProcessamentoLote(NFSETransmitir.Protocolo);

                // GetWebMethodParamsConsultar writes the same protocol and provider back into
                // NFSETransmitir, so transmission state is not changed by this call.
                webMethodReturn = GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetWebMethodParamsConsultar(dados));
            }

            return webMethodReturn;
        }

        /// <summary>
        ///     Retorna o objeto de parametro para chamada do método de cancelamento do web service.
        /// </summary>
        /// <param name="dados">Dados para cancelamento.</param>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The web method takes the signed cancellation XML as its only argument.
            return new object[]
                       {
                           GetXmlCancelarNfseEnvio(dados)
                       };
        }

        /// <summary>
        ///     Retorna o objeto de parametro para chamada do método de consulta do web service.
        /// </summary>
        /// <param name="dados">Dados para consulta da nota.</param>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Lets a query run without a prior transmission. GetConsultarLoteRpsEnvio reads the
            // provider from NFSETransmitir, so it must exist before that call.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[]
                       {
                           GetConsultarLoteRpsEnvio(dados.Protocolo)
                       };
        }

        /// <summary>
        ///     Retorna o objeto de parametro para chamada do método de transmissão do web service.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            // GetXmlEnviarLoteRpsEnvio also stores the generated XML in Xml, which GetNFSERetorno
            // later reads.
            return new object[]
                       {
                           GetXmlEnviarLoteRpsEnvio()
                       };
        }

        #endregion
    }
}
