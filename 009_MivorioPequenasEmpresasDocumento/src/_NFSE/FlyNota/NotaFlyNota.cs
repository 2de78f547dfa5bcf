/*
 * Builds, signs and sends service invoice requests over SOAP: a lot holding one RPS for
 * transmission, a cancellation request, and the status and lot queries that follow a transmission.
 * Each request object is serialized with GetXml. Its XML declaration is then removed, and chosen
 * child elements get an empty default namespace through text replacement. The lot and the
 * cancellation are signed with the certificate after that. The currentWsdl field and the inherited
 * ServiceName are shared state: each step sets both before calling GetWebService, because GetWsdl
 * only returns currentWsdl. After transmission, a returned Protocolo starts a status polling loop,
 * which can be followed by a lot query, and the final response becomes an NFSERetorno keyed by
 * message code.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FlyNota.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FlyNota
{
    /// <summary>
    /// Fills in the hooks of NotaEletronicaServico with the endpoints, method names, request XML
    /// and response handling of this service.
    /// </summary>
    internal sealed class NotaFlyNota : NotaEletronicaServico
    {
        #region Atributes

        /// <summary>
        /// Endpoint used by the next GetWebService call. It is null until Transmitir, Cancelar or a
        /// polling step assigns it. It stays on the last service used, so after a transmission it
        /// points at the status or lot query endpoint.
        /// </summary>
        string currentWsdl;

        #endregion Atributes

        #region Constructor

        /// <summary>
        /// Only forwards the certificate and environment to the base class, which exposes them as
        /// Certificado and Ambiente.
        /// </summary>
        public NotaFlyNota(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Constructor

        #region Methods

        #region envio

        /// <summary>
        /// Builds the signed lot XML. The InfRps signature is computed first, and the lot signature
        /// is computed from the document parsed again after that insertion, so it covers it. The
        /// InfRps signature goes right after its closing tag and the lot signature right after
        /// &lt;/LoteRps&gt;, as siblings of the signed elements.
        /// </summary>
        private string PrepareEnvioLoteRps(EnviarLoteRpsEnvio enviarLoteRpsEnvio)
        {
            // Only this builder passes the schema set to GetXml. The query and cancellation
            // builders serialize without it.
            var retorno = GetXml(enviarLoteRpsEnvio, GetSchemas());

            //Força o namespace como "nulo"
            retorno = retorno.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("<LoteRps", "<LoteRps xmlns=\"\"");

            // The signature for the reference id is computed on this parsed copy, which does not
            // yet hold the lot signature.
            var xmlDoc = XmlUtils.GetXmlDocument(retorno);

            // Reads the first RPS only, which is enough because GetListaRps always builds exactly
            // one ("rps1").
            var id = enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id;
            var signatureValueInfRps = XmlUtils.GetSignature(xmlDoc, id, Certificado);
            // String.Replace inserts after every closing InfRps tag. With the single RPS there is
            // one match.
            retorno = retorno.Replace("</InfRps>", "</InfRps>" + signatureValueInfRps);

            // The id here is "Lote1", set in GetXmlEnviarLoteRpsEnvio.
            var signatureValueLote = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(retorno), enviarLoteRpsEnvio.LoteRps.Id, Certificado);
            retorno = retorno.Replace("</LoteRps>", "</LoteRps>" + signatureValueLote);

            return retorno;
        }

        private string PrepareConsultaSituacaoLoteRps(ConsultarSituacaoLoteRpsEnvio consultarSituacaoLoteRpsEnvio)
        {
            // Returned without a signature. Prestador and Protocolo are moved into the empty
            // default namespace by prefixing their opening tags.
            return GetXml(consultarSituacaoLoteRpsEnvio).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("<Prestador", "<Prestador xmlns=\"\"").Replace("<Protocolo", "<Protocolo xmlns=\"\"");
        }

        private string PrepareCancelamentoNfse(CancelarNfseEnvio cancelarNfseEnvio)
        {
            // Serialized without the schema array, unlike the lot.
            var retorno = GetXml(cancelarNfseEnvio);

            // Gives Pedido an empty default namespace, as LoteRps gets in the lot request.
            retorno = retorno.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("<Pedido", "<Pedido xmlns=\"\"");

            var xmlDoc = XmlUtils.GetXmlDocument(retorno);

            // Signs the element whose id is the fixed "cancel" set in GetXmlCancelarNfseEnvio.
            var signatureValue = XmlUtils.GetSignature(xmlDoc, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);

            // The signature becomes the next sibling of InfPedidoCancelamento inside Pedido.
            retorno = retorno.Replace("</InfPedidoCancelamento>", "</InfPedidoCancelamento>" + signatureValue);

            return retorno;
        }

        private string PrepareConsultaLoteRps(ConsultarLoteRpsEnvio consultarLoteRpsEnvio)
        {
            // Builds the same text shape as the status query, with Prestador and Protocolo in the
            // empty namespace and no signature.
            return GetXml(consultarLoteRpsEnvio).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("<Prestador", "<Prestador xmlns=\"\"").Replace("<Protocolo", "<Protocolo xmlns=\"\"");
        }

        #endregion envio

        /// <summary>
        /// Polls the lot status service up to five times. It returns the status response only when
        /// Situacao is 3 and the response holds a ListaMensagemRetorno; otherwise it returns null,
        /// and GetReturnTrasmitir then falls back to ExecuteConsultarLoteRps.
        /// </summary>
        private object AguardarProcessamentoLote()
        {
            string consultarSituacaoLoteRpsRetorno;
            // Delay in milliseconds handed to ThreadUtils.WaitAndExecute on each attempt.
            const int intervalo = 5000;

            var contador = 0;
            var situacaoLote = 0;

            // The WSDL must switch to the status service before GetWebService is built inside the
            // loop.
            currentWsdl = Ambiente == Ambiente.Producao
                           ? "http://e-gov.betha.com.br/e-nota-contribuinte-ws/consultarSituacaoLoteRps?wsdl"
                           : "http://e-gov.betha.com.br/e-nota-contribuinte-test-ws/consultarSituacaoLoteRps?wsdl";

            // ServiceName changes together with currentWsdl so the SOAP client targets the
            // matching service.
            ServiceName = "ConsultarSituacaoLoteRpsService";

            do
            {
                // Incremented before the call, so the delay argument contador == 0 ? 0 : intervalo
                // evaluates to intervalo on every attempt.
                contador++;

                // The request XML is rebuilt on each attempt from NFSETransmitir.Protocolo, which
                // GetReturnTrasmitir has just stored.
                consultarSituacaoLoteRpsRetorno = ThreadUtils.WaitAndExecute(() => GetWebService()
                                                                                  .ExecuteMethod<string>("", 
                                                                                                         GetXmlConsultarSituacaoLoteRpsEnvio(NFSETransmitir.Protocolo)), 
                                                                                                         contador == 0 ? 0 : intervalo);

                // An unparseable response throws here and leaves the loop.
                var xmlRetorno = XDocumentUtils.ToXDocument(consultarSituacaoLoteRpsRetorno);

                // A missing Situacao node counts as "3" and ends the loop. A non-numeric value
                // makes int.Parse throw FormatException.
                situacaoLote = int.Parse(XDocumentUtils.GetNodeValueNullable(xmlRetorno, XDocumentUtils.ToXPathElement("Situacao"), value => value) ?? "3");

            } while (situacaoLote < 3 && contador < 5);

            // Example: attempt two returns Situacao 3 with a ListaMensagemRetorno, so that text is
            // returned. If Situacao is still 2 after five attempts, the result is null.
            return situacaoLote == 3 && consultarSituacaoLoteRpsRetorno.Contains("<ListaMensagemRetorno>") ? consultarSituacaoLoteRpsRetorno : null;
        }

        private object GetXmlEnviarLoteRpsEnvio()
        {
            // The lot id "Lote1" and the single-RPS count are fixed. NumeroLote reuses the invoice
            // number.
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
                                     {
                                         LoteRps = new tcLoteRps
                                                   {
                                                       Id = "Lote1",
                                                       QuantidadeRps = 1,
                                                       NumeroLote = NFSETransmitir.Numero,
                                                       Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                                                       InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                                                       ListaRps = GetListaRps()
                                                   }
                                     };

            // Applied to the envelope and to the single RPS before serialization. The query and
            // cancellation builders do not call it.
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            SetSpecifiedProperty(enviarLoteRpsEnvio.LoteRps.ListaRps[0]);

            return PrepareEnvioLoteRps(enviarLoteRpsEnvio);
        }

        /// <summary>
        /// The protocolo argument is the one that GetReturnTrasmitir took from the reception
        /// response.
        /// </summary>
        private object GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio
                                                {
                                                    Protocolo = protocolo,
                                                    Prestador = new tcIdentificacaoPrestador
                                                                {
                                                                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                                                                    InscricaoMunicipal =
                                                                        NFSETransmitir.Prestador.IM
                                                                }
                                                };

            return PrepareConsultaSituacaoLoteRps(consultarSituacaoLoteRpsEnvio);
        }

        private object GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // CodigoCancelamento is the integer value of the TipoCancelamento enum as text, for
            // example an enum value of 2 becomes "2".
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

            return PrepareCancelamentoNfse(cancelarNfseEnvio);
        }

        private object GetConsultarLoteRpsEnvio()
        {
            // Uses the same prestador identity and stored protocol as the status query.
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador { Cnpj = NFSETransmitir.Prestador.CPFCNPJ, InscricaoMunicipal = NFSETransmitir.Prestador.IM },
                Protocolo = NFSETransmitir.Protocolo
            };

            return PrepareConsultaLoteRps(consultarLoteRpsEnvio);
        }

        private object ExecuteConsultarLoteRps()
        {
            // Switches the endpoint to the lot query service, replacing the status endpoint set
            // during polling.
            currentWsdl = Ambiente == Ambiente.Producao
                           ? "http://e-gov.betha.com.br/e-nota-contribuinte-ws/consultarLoteRps?wsdl"
                           : "http://e-gov.betha.com.br/e-nota-contribuinte-test-ws/consultarLoteRps?wsdl";

            ServiceName =  "ConsultarLoteRpsService";

            // Its response is passed back through GetReturnTrasmitir without further checks.
            return GetWebService().ExecuteMethod<object>("", GetConsultarLoteRpsEnvio());
        }

        private string[] GetSchemas()
        {
            // Order is the nfse schema first, then the XML signature schema, both read from
            // embedded resources.
            return new[]
                   {
                       Properties.Resources.FlyNota_nfse_v01,
                       Properties.Resources.FlyNota_xmldsig_core_schema_v01
                   };
        }

        #region Métodos GET

        private tcRps[] GetListaRps()
        {
            return new[]
                   {
                       new tcRps
                       {
                           // The id "rps1" is the reference that PrepareEnvioLoteRps signs.
                           InfRps = new tcInfRps
                                    {
                                        Id = "rps1",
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
                                        NaturezaOperacao = (sbyte)((int)NFSETransmitir.NaturezaOperacao + 1), 
                                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                                        Status = (sbyte)NFSETransmitir.Status,
                                        Servico = GetServico(),
                                        Prestador = GetPrestador(),
                                        Tomador = GetTomador(),
                                        CondicaoPagamento = GetCondicaoPagamento()
                                    }
                       }
                   };
        }

        /// <summary>
        /// Entries of type Outros are dropped. AVista maps to "A_VISTA" and every other remaining
        /// type maps to "A_PRAZO".
        /// </summary>
        private tcCondicaoPagamento[] GetCondicaoPagamento()
        {
            return NFSETransmitir.Servico.CondicaoPagamentoList
                                 .Where(condicaoPagamento => condicaoPagamento.TipoCondicaoPagamento != TipoCondicaoPagamento.Outros)
                                 .Select(condicaoPagamento =>
                                         {
                                             var item = new tcCondicaoPagamento
                                                        {
                                                            Condicao = condicaoPagamento.TipoCondicaoPagamento == TipoCondicaoPagamento.AVista
                                                                   ? "A_VISTA"
                                                                   : "A_PRAZO"
                                                        };

                                             // Only installment conditions get a count and a
                                             // parcel. Only the first parcel is sent, and First
                                             // throws InvalidOperationException when Parcelas is
                                             // empty.
                                             if (item.Condicao == "A_PRAZO")
                                             {
                                                 item.QtdParcela = condicaoPagamento.QuantidadeParcelas.ToString();
                                                 item.Parcelas = new tcParcelas
                                                                 {
                                                                     Parcela = condicaoPagamento.Parcelas.First().NumeroParcela.ToString(),
                                                                     DataVencimento = condicaoPagamento.Parcelas.First().DataVencimento,
                                                                     Valor = condicaoPagamento.Parcelas.First().Valor
                                                                 };
                                             }

                                             return item;
                                         })
                                 .ToArray();
        }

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
                                                                          ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                                                                                                ? ItemChoiceType.Cnpj
                                                                                                : ItemChoiceType.Cpf
                                                                      }
                       },
                       Endereco = new tcEndereco
                                  {
                                      Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                                      Numero = NFSETransmitir.Tomador.Endereco.Numero,
                                      Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                                      Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                                      CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                                      Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                                      Uf = NFSETransmitir.Tomador.Endereco.UF
                                  },
                       Contato = new tcContato
                                 {
                                     Telefone = NFSETransmitir.Tomador.Telefone,
                                     Email = NFSETransmitir.Tomador.Email
                                 }
                   };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
                   {
                       Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                       InscricaoMunicipal = NFSETransmitir.Prestador.IM
                   };
        }

        /// <summary>
        /// The municipality code comes from the prestador, not the tomador.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
                   {
                       CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                       CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                       Discriminacao = NFSETransmitir.Servico.Discriminacao,
                       ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                       Valores = new tcValores
                                 {
                                     BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                                     IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                                     ValorServicos = NFSETransmitir.Servico.ValorServico,
                                     ValorIr = NFSETransmitir.Servico.ValorIr,
                                     ValorIss = NFSETransmitir.Servico.ValorIss,
                                     Aliquota = NFSETransmitir.Servico.Aliquota,
                                     ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                                 }
                   };
        }

        /// <summary>
        /// Maps each MensagemRetorno code to its message, adding the correction text on a new line
        /// when one is present. A repeated code joins its text to the one already stored.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            //Pegar todos os erros

            var mensagens = new Dictionary<string, string>();
            // Every MensagemRetorno element in the response is read, whatever its depth. A non-XML
            // return throws here, and GetNFSERetorno catches that.
            var retornoErros = XDocumentUtils.ToXDocument(webMethodReturn).Root
                                             .XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            // A missing Codigo key makes the dictionary indexer throw ArgumentNullException inside
            // AdicionarMensagem.
            foreach (var element in retornoErros)
                AdicionarMensagem(mensagens, element.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo"), null, false),
                              element.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem"), null, false) +
                              element.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao"),
                                                   value => ("\r\nCorreção: " + value), false));

            // With no messages, the raw response is kept in Xml, so the caller still receives the
            // full returned document.
            if (!mensagens.Any())
                Xml = webMethodReturn.ToString();

            return mensagens;
        }

        private static void AdicionarMensagem(Dictionary<string, string> mensagens, string codigo, string mensagem)
        {
            // Example: code "E1" arrives with "A" and then with "B", so the stored value becomes
            // "A\r\nB".
            mensagens[codigo] = mensagens.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" + mensagem : mensagem;
        }

        #endregion Métodos GET

        #region Get Retorno

        protected override IWebService GetWebService()
        {
            // A new client is built on each call from the current currentWsdl, which is why each
            // step sets currentWsdl before calling this.
            return new SoapWebService(GetWsdl(), Certificado);
        }

        protected override void InitializeParameters()
        {
            // These names are passed as the SOAP operation names for transmission and
            // cancellation.
            TrasmitirWebServiceMethodName = "EnviarLoteRpsEnvio";
            CancelarWebServiceMethodName  = "CancelarNfseEnvio";
        }

        protected override string GetWsdl()
        {
            // Returns null if called before any entry point has set currentWsdl.
            return currentWsdl;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // When the return is null, Protocolo keeps whatever value it already held.
            if (webMethodReturn != null)
                NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn),
                                                                       XDocumentUtils.ToXPathElement("Protocolo", true), null, false);

            // With a protocol, the polling result is returned if present, and the lot query
            // otherwise. Without a protocol, the reception response passes through unchanged.
            return !string.IsNullOrEmpty(NFSETransmitir.Protocolo)
                       ? AguardarProcessamentoLote() ?? ExecuteConsultarLoteRps()
                       : webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // One parameter: the signed lot XML string.
            return new[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // One parameter: the signed cancellation XML string.
            return new[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Initializers run in order, so GetMensagensRetorno can set Xml before Xml = Xml
                // reads it.
                return new NFSERetorno
                       {
                           Mensagens = GetMensagensRetorno(webMethodReturn),
                           Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                           Xml = Xml
                       };
            }
            catch
            {
                // Any failure while reading messages falls back to the raw response with no
                // messages.
                return new NFSERetorno
                       {
                           Xml = webMethodReturn.ToString()
                       };
            }
        }

        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            // The reception endpoint must be set before base.Transmitir, because GetWebService
            // reads currentWsdl.
            currentWsdl = Ambiente == Ambiente.Producao
                              ? "http://e-gov.betha.com.br/e-nota-contribuinte-ws/recepcionarLoteRps?wsdl"
                              : "http://e-gov.betha.com.br/e-nota-contribuinte-test-ws/recepcionarLoteRps?wsdl";

            ServiceName = "RecepcionarLoteRpsService";

            return base.Transmitir(dados);
        }

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            // The cancellation endpoint and service name are set before the base call for the same
            // reason.
            currentWsdl = Ambiente == Ambiente.Producao
                              ? "http://e-gov.betha.com.br/e-nota-contribuinte-ws/cancelarNfse?wsdl"
                              : "http://e-gov.betha.com.br/e-nota-contribuinte-test-ws/cancelarNfse?wsdl";

            ServiceName = "CancelarNEV01Service";

            return base.Cancelar(dados);
        }

        #endregion Get Retorno

        #endregion Methods
    }
}
