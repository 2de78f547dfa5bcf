/*
 * Builds the XML requests that send one RPS batch, query a batch by protocol and cancel an NFS-e
 * on the Feira de Santana municipal web service, and turns the service's replies into a dictionary
 * of message texts keyed by code. The shared NFSETransmitir state feeds every builder:
 * transmission reads provider, customer, service and document data from it, while consulting first
 * fills only its protocol and provider. Each request goes out as two parameters, the fixed
 * cabecalho header first and the body XML second. Replies pass through GetProtocolo, which writes
 * the returned protocol back into NFSETransmitir, and GetMensagensRetorno, which also sets Xml for
 * some reply kinds so that GetNFSERetorno returns it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FeiraDeSantana
{
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FeiraDeSantana.Resources.Class;
    using DocumentosEletronicos._NFSE.Resources.Class;

    /// <summary>
    /// Gives the service-note base its operation names, endpoint, request parameters and reply
    /// parsing for this municipality; the XML types come from the two Resources.Class namespaces
    /// imported inside the namespace, and clashing names are written fully qualified.
    /// </summary>
    internal sealed class NotaFeiraDeSantana : NotaEletronicaServico
    {

        #region Methods

        /// <summary>
        /// Holds no state of its own; certificate, environment and configuration all go to the
        /// base.
        /// </summary>
        public NotaFeiraDeSantana(X509Certificate2 certificado, Ambiente ambiente, _NFSE.Resources.Class.NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        { }

        /// <summary>
        /// CurrentOperation must be set before GetWebService, because the web service object is
        /// built from it; the query body uses the protocol already held in NFSETransmitir.
        /// </summary>
        private object GetConsultarLoteRps()
        {
            CurrentOperation = Operation.Consultar;
            return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetnfseCabecMsg(), GetXmlConsultarLoteRps());
        }

        /// <summary>
        /// Both the request Id and the NFS-e number come from dados.Numero, and the cancellation
        /// code is always CE17; provider CNPJ, municipality code and municipal registration come
        /// from dados.Prestador.
        /// </summary>
        private object GetCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = dados.Numero,
                        CodigoCancelamento = "CE17",
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero
                        }
                    }
                }
            };
            // The two default-namespace declarations are cut from the serialized text, so any
            // element carrying one falls back to the namespace declared by its ancestors; no
            // schema resources are passed here, unlike the batch request.
            return GetXml(cancelarNfseEnvio)
                        .Replace(" xmlns=\"http://tempuri.org/servico_enviar_lote_rps_envio.xsd\"", "")
                        .Replace(" xmlns=\"http://tempuri.org/tipos_complexos.xsd\"", "");
        }

        private string GetEnderecoWsdl()
        {
            // Only Ambiente.Producao selects the production address; every other value gets the
            // homologation address.
            return Ambiente == Ambiente.Producao
                             ? "https://feiradesantanaba.webiss.com.br/servicos/wsnfse/nfseServices.svc?wsdl"
                             : "https://feiradesantanaba.webiss.com.br/servicos/wsnfse_homolog/nfseServices.svc?wsdl";
        }

        private string GetnfseCabecMsg()
        {
            // Fixed header with version 1.00, sent unchanged as the first parameter of every call.
            return
                @"<cabecalho xmlns=""http://www.abrasf.org.br/nfse.xsd"" versao=""1.00""><versaoDados>1.00</versaoDados></cabecalho>";
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            // The batch always holds exactly one RPS. Its Id joins document and provider data:
            // CPFCNPJ "12345678000199", IM "123" and Numero 45 give "Lote1234567800019912345".
            var enviarLoteRps = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id =
                        "Lote" + NFSETransmitir.Prestador.CPFCNPJ + NFSETransmitir.Prestador.IM + NFSETransmitir.Numero,
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            // Runs before the signature is computed, so whatever it changes is part of the signed
            // content.
            SetSpecifiedProperty(enviarLoteRps);
            // The signature references LoteRps.Id, so that Id must already be set on the object
            // being signed.
            enviarLoteRps.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRps, enviarLoteRps.LoteRps.Id, Certificado);

            // Storing the request in Xml lets GetNFSERetorno return it later unless reply parsing
            // replaces it.
            Xml = GetXml(enviarLoteRps, Properties.Resources.Agili_nfse, Properties.Resources.Agili_xmldsig_core_schema20020212);
            return Xml;
        }

        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            // Builds a batch-status query from the given protocol and the provider CNPJ and
            // municipal registration held in NFSETransmitir.
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            };

            return GetXml(consultarSituacaoLoteRpsEnvio);
        }

        private string GetXmlConsultarLoteRps()
        {
            // Unlike GetConsultarLoteRpsEnvio, the protocol here is taken from NFSETransmitir
            // rather than passed in.
            var consultarLoteRps = new ConsultarLoteRpsEnvio
                                       {
                                           Prestador = GetPrestador(),
                                           Protocolo = NFSETransmitir.Protocolo
                                       };

            return GetXml(consultarLoteRps);
        }

        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            // Body of the consult call made through GetWebMethodParamsConsultar, which fills
            // NFSETransmitir.Prestador before this reads it.
            var c = new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },
                Protocolo = protocolo
            };

            return GetXml(c);
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // With a null reply the protocol already in NFSETransmitir is returned unchanged;
                // otherwise the value of the Protocolo element found in the reply replaces it.
                if (webMethodReturn != null)
                    NFSETransmitir.Protocolo =
                        XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn),
                                                    XDocumentUtils.ToXPathElement("Protocolo", false));
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any parsing failure is rethrown as a plain Exception whose message is the raw
                // reply text, so the service's own error text reaches the caller.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        private tcRps[] GetListaRps()
        {
            // Returns a one-element array to match QuantidadeRps = 1.
            return new[]
            {
                new tcRps
                {
                    // The Id is number, series and a literal "1", so Numero 45 and Serie "A" give
                    // "Rps45A1". Rebuilding DataEmissao from its parts drops fractions of a second
                    // and leaves DateTimeKind.Unspecified. The enum casts to sbyte need each value
                    // to lie within -128 to 127.
                    InfRps = new tcInfRps
                        {
                            Id = "Rps" + NFSETransmitir.Numero + NFSETransmitir.Serie + "1",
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
                            NaturezaOperacao = (sbyte) NFSETransmitir.NaturezaOperacao,
                            OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
                            IncentivadorCultural = (sbyte) NFSETransmitir.IncentivadorCultural,
                            RegimeEspecialTributacao = (sbyte) NFSETransmitir.RegimeEspecialTributacao,
                            Status = (sbyte) NFSETransmitir.Status, 
                            Servico = GetServico(), 
                            Prestador = GetPrestador(),
                            Tomador = GetTomador()
                        }
                }
            };
        }

        private tcDadosTomador GetTomador()
        {
            // Documents longer than 11 characters are sent as CNPJ, others as CPF: a 14-digit
            // value becomes Cnpj and an 11-digit one Cpf. A null CPFCNPJ throws here. CEP goes
            // through Convert.ToInt32, so it must be digits only: "44001-000" throws
            // FormatException, "01001000" loses its leading zero and becomes 1001000, and null
            // becomes 0.
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName =
                            (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf)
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

        private tcIdentificacaoPrestador GetPrestador()
        {
            // Shared by the RPS and by the batch query, so both identify the provider the same
            // way.
            return new tcIdentificacaoPrestador()
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosServico GetServico()
        {
            // ItemListaServico fills both CodigoTributacaoMunicipio and ItemListaServico, and the
            // municipality code is the provider's, not the customer's.
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.ItemListaServico,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte) NFSETransmitir.Servico.IssRetido,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // An already-built dictionary is returned as the same instance, with no parsing and no
            // change to Xml.
            if (webMethodReturn is Dictionary<string, string>)
            {
                return webMethodReturn as Dictionary<string, string>;
            }

            var mensagensRetorno = new Dictionary<string, string>();
            var mensagensRetornoXml = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(
                XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            // The reply kind is picked by a plain substring test on the whole text, so a reply
            // whose content mentions one of these element names is routed to that branch. Codes
            // become dictionary keys; two messages with the same Codigo have their texts joined
            // under one key.
            if (webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
            {
                // For a consult reply the whole reply text becomes Xml, whether or not it carries
                // messages.
                Xml = webMethodReturn.ToString();
                foreach (var msg in mensagensRetornoXml)
                    AdicionarMensagem(mensagensRetorno,
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Codigo", false)),
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Mensagem", false)) +
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Correcao", false)));
            }
            else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
            {
                // Cancel replies keep only the Correcao text for each code, except E79, which
                // keeps Mensagem plus a hint to query the NFS-e status.
                foreach (var msg in mensagensRetornoXml)
                    AdicionarMensagem(mensagensRetorno,
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Codigo", false)),
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Codigo", false)) == "E79"
                            ? XDocumentUtils.GetNodeValue(msg,
                                                          XDocumentUtils.ToXPathElement("Mensagem", false)) +
                              ".\r\nUtilize a Consulta Status NFS-e!"
                            : XDocumentUtils.GetNodeValue(msg,
                                                          XDocumentUtils.ToXPathElement("Correcao", false)));

                // Xml is set to the reply only when no messages came back and the reply holds
                // InfPedidoCancelamento; otherwise Xml keeps its earlier value.
                if (mensagensRetorno.Count == 0)
                    if (webMethodReturn.ToString().Contains("InfPedidoCancelamento"))
                        Xml = webMethodReturn.ToString();
            }
            else
            {
                // Other replies put Mensagem first and then the correction on a new line prefixed
                // "Correção: ", built through the formatter argument of GetNodeValue.
                foreach (var msg in mensagensRetornoXml)
                    AdicionarMensagem(mensagensRetorno,
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Codigo", false)),
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Mensagem", false)) +
                        XDocumentUtils.GetNodeValue(msg,
                                                    XDocumentUtils.ToXPathElement("Correcao", false),
                                                    value => "\r\nCorreção: " + value));
            }
            return mensagensRetorno;
        }

        private static void AdicionarMensagem(Dictionary<string, string> mensagens, string codigo, string mensagem)
        {
            string existente;
            // With "E10" → "A" followed by "E10" → "B" the entry reads "A\r\nB". A null code
            // throws ArgumentNullException, since Dictionary rejects null keys.
            mensagens[codigo] = mensagens.TryGetValue(codigo, out existente)
                                    ? existente + "\r\n" + mensagem
                                    : mensagem;
        }

        protected override void InitializeParameters()
        {
            // These names tell the base which service and which methods to call for transmitting,
            // consulting and cancelling.
            ServiceName = "NFSEServices";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override string GetWsdl()
        {
            // A non-empty configured address wins; a null configuration or an empty address falls
            // back to the built-in one chosen by environment.
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetEnderecoWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // GetProtocolo has already stored any protocol in NFSETransmitir; the caller gets the
            // message dictionary, not the protocol.
            var protocolo = GetProtocolo(webMethodReturn);

            if (!string.IsNullOrEmpty(protocolo))
            {
                NFSETransmitir.Protocolo = protocolo;
            }

            return GetMensagensRetorno(webMethodReturn);
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // Cancelling builds its request entirely from dados and never reads NFSETransmitir.
            return new[] { GetnfseCabecMsg(), GetCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // State is created when absent so the provider-based builders have something to read;
            // when present, its protocol and provider are overwritten by this query's values.
            if (NFSETransmitir == null)
                NFSETransmitir = new _NFSE.Resources.Class.NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetnfseCabecMsg(), GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building the body also signs the batch and stores it in Xml.
            return new object[] { GetnfseCabecMsg(), GetXmlEnviarLoteRpsEnvio() };
        }

        protected override _NFSE.Resources.Class.NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Protocolo is an empty string when no NFSETransmitir exists; Xml is whichever
                // request or reply text was stored last.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                // On any parsing failure the result carries only the raw reply text, with no
                // messages and no protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override IWebService GetWebService()
        {
            // A new client is built on every call and captures CurrentOperation as it stands at
            // that moment.
            return new FeiraDeSantanaWebService(CurrentOperation, Ambiente, Certificado);
        }
        
        #endregion

    }
}
