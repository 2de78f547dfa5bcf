/*
 * Builds, signs and sends NFS-e request XML to Gaspar's municipal web services and turns their
 * replies into NFSERetorno objects. There are three SOAP services: remessa for sending, consulta
 * for status and results, and cancelamento for cancelling, each with a production and a
 * homologation endpoint chosen by Ambiente. When sending, a signed single-RPS batch goes out
 * first. The reply's protocol is then read, the batch status is polled, and the batch result is
 * fetched in place of the original reply. NFSETransmitir is the state shared by these steps,
 * holding the provider and protocol, and Consultar fills it from its request before building XML
 * that reads it.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Gaspar.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Gaspar
{
    internal sealed class NotaGaspar : NotaEletronicaServico
    {
        public NotaGaspar(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }
        /// <summary>
        /// The main service uses the remessa WSDL and the ServiceName set in InitializeParameters;
        /// status queries and cancellation go through the two separate services below.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new WebService(GetWsdl(), ServiceName, Certificado);
        }
        private IWebService GetWebServiceConsulta()
        {
            return new WebService(GetWsdlConsulta(), "NFSEconsulta", Certificado);
        }
        private IWebService GetWebServiceCancelamento()
        {
            return new WebService(GetWsdlCancelamento(), "NFSEcancelamento", Certificado);
        }
        private string GetWsdlConsulta()
        {
            return Ambiente == Ambiente.Producao ? "https://nfse.gaspar.sc.gov.br/nfse/services/NFSEconsulta?wsdl" : "http://nfsehml.gaspar.sc.gov.br/nfse/services/NFSEconsulta?wsdl";
        }
        private string GetWsdlCancelamento()
        {
            return Ambiente == Ambiente.Producao ? "https://nfse.gaspar.sc.gov.br/nfse/services/NFSEcancelamento?wsdl" : " http://nfsehml.gaspar.sc.gov.br/nfse/services/NFSEcancelamento?wsdl";
        }
        /// <summary>
        /// Builds the status query for a batch protocol, identifying the provider from
        /// NFSETransmitir, so that object and its Prestador must already be set. It validates
        /// against the Publica schemas, unlike sending, which uses the Gaspar ones.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio()
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            };
            return GetXml(consultarSituacaoLoteRpsEnvio, Properties.Resources.Publica_nfse, Properties.Resources.publica_xmldsig_core_schema20020212);
        }
        /// <summary>
        /// Reads the Protocolo choice out of the send reply and stores it on NFSETransmitir,
        /// storing an empty string when the reply has no such element. A null reply leaves the
        /// stored protocol unchanged. If deserialization fails, the raw reply text is rethrown as
        /// the exception message.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var enviarLoteRpsResposta = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());
                    // ItemsElementName runs parallel to Items, so the index of the Protocolo tag
                    // locates its value in Items.
                    var index = Array.IndexOf(enviarLoteRpsResposta.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = index != -1 ? enviarLoteRpsResposta.Items[index].ToString() : string.Empty;
                }
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }
        /// <summary>
        /// Builds the query for a processed batch's result from the protocol, reading the provider
        /// from NFSETransmitir just as the status query does.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };
            return GetXml(consultarLoteRpsEnvio, Properties.Resources.Publica_nfse, Properties.Resources.publica_xmldsig_core_schema20020212);
        }
        /// <summary>
        /// The cancellation request always uses code E3. The id "cancelamento" is the reference the
        /// signature points to, so the two must match.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        id = "cancelamento",
                        CodigoCancelamento = "E3",
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        }
                    }
                }
            };
            // The signature is computed over Pedido after it is fully built; changing Pedido
            // afterwards would leave the signature covering different content.
            cancelarNfseEnvio.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.id, Certificado);
            return GetXml(cancelarNfseEnvio);
        }
        /// <summary>
        /// Builds the send batch with exactly one RPS, using the RPS number as the batch number.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio()
            {
                LoteRps = new tcLoteRps()
                {
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before signing, so the signature is computed on the object with its Specified
            // flags already set for serialization.
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            // Only the single RPS is signed, referenced by its InfRps id (for example "rps" + 15 +
            // "A" gives "rps15A").
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
            return GetXml(enviarLoteRpsEnvio, Properties.Resources.Gaspar_nfse, Properties.Resources.gaspar_xmldsig_core_schema20020212);
        }
        /// <summary>
        /// Polls the batch status until processing appears finished, making at most 10 calls. The
        /// counter is incremented before each call, so the delay argument is 5000 on every attempt,
        /// including the first.
        /// </summary>
        private void AguardarProcessamentoLote(string protocolo)
        {
            var buscando = 0;

            ConsultarSituacaoLoteRpsResposta resposta = null;

            do
            {
                // A new consulta service object and a new status XML are built on every attempt.
                buscando++;

                resposta = ThreadUtils.WaitAndExecute(() =>
                    XmlUtils.Deserializar<ConsultarSituacaoLoteRpsResposta>(
                        GetWebServiceConsulta().ExecuteMethod<string>("consultarSituacaoLoteRps", GetXmlConsultarSituacaoLoteRpsEnvio(protocolo))), buscando == 0 ? 0 : 5000);
            }
            while (resposta != null && resposta.Items.Length > 1 && int.Parse(resposta.Items[1].ToString()) < 3 && buscando < 10);
        }
        /// <summary>
        /// Converts a reply into code-to-text messages, using the Correcao text run through the
        /// lambda that prefixes "Correção:" on a new line. Xml is only assigned when no message was
        /// found, so otherwise it keeps whatever value it held before.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            // Each MensagemRetorno becomes one entry keyed by Codigo. Entries with an empty
            // Mensagem are skipped. A repeated code joins its text to the one already stored.
            var mensagemErros = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            foreach (var erro in mensagemErros)
                if (XDocumentUtils.GetNodeValue(erro, XDocumentUtils.ToXPathElement("Mensagem", false)) != "")
                    AdicionarMensagem(mensagens, XDocumentUtils.GetNodeValue(erro, XDocumentUtils.ToXPathElement("Codigo", false)),
                        XDocumentUtils.GetNodeValue(erro, XDocumentUtils.ToXPathElement("Mensagem", false)) + 
                        XDocumentUtils.GetNodeValue(erro, XDocumentUtils.ToXPathElement("Correcao", false), value => "\r\nCorreção: " + value));

            //Se o xml não certificar os padrões de resposta salvar a resposta do webservice no campo Xml.
            if (!mensagens.Any()) 
            {
                Xml = webMethodReturn.ToString();
            }

            return mensagens;
        }

        /// <summary>
        /// Example: codes E1, E1 with texts "a", "b" leave one entry, E1 = "a\r\nb".
        /// </summary>
        private static void AdicionarMensagem(Dictionary<string, string> mensagens, string codigo, string mensagem)
        {
            mensagens[codigo] = mensagens.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" + mensagem : mensagem;
        }
        /// <summary>
        /// Every scalar field comes from NFSETransmitir; IdentificacaoRps.Tipo is fixed at 1.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new tcRps[]
            {
                new tcRps
                {
                    InfRps = new tcInfRps
                    {
                        id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = new tcIdentificacaoRps
                        {
                            Numero = NFSETransmitir.Numero,
                            Serie = NFSETransmitir.Serie,
                            Tipo = 1
                        },
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day,
                            NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }
        /// <summary>
        /// Fills the buyer block from NFSETransmitir.Tomador, so that object and its Endereco must
        /// be non-null.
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
                        ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.CNPJ : ItemChoiceType.CPF)
                    },
                    InscricaoMunicipal = NFSETransmitir.Tomador.IM
                },
                Endereco = new tcEndereco()
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato()
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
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
        /// Copies the service description and every tax value unchanged from
        /// NFSETransmitir.Servico, so no totals or taxes are computed here.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico()
            {
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Valores = new tcValores()
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse,
                    DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
                }
            };
        }
        #region Metodo Public
        /// <summary>
        /// Cancellation uses the cancelamento service with the cancelarNfse method name, and its
        /// reply is parsed the same way as the other replies.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            return GetNFSERetorno(GetWebServiceCancelamento().ExecuteMethod<object>(CancelarWebServiceMethodName, GetWebMethodParamsCancelar(dados)));
        }
        /// <summary>
        /// Querying calls consultarLoteRps on the consulta service. GetWebMethodParamsConsultar
        /// runs first as an argument and fills NFSETransmitir, so GetNFSERetorno can report the
        /// protocol.
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            return GetNFSERetorno(GetWebServiceConsulta().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados)));
        }
        #endregion
        #region Metodo Protected
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao ? "https://nfse.gaspar.sc.gov.br/nfse/services/NFSEremessa?wsdl" : "http://nfsehml.gaspar.sc.gov.br/nfse/services/NFSEremessa?wsdl";
        }
        /// <summary>
        /// ConsultarWebServiceMethodName is also the method used on the consulta service, not on
        /// the remessa service named here.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NFSEremessa";
            TrasmitirWebServiceMethodName = "recepcionarLoteRps";
            CancelarWebServiceMethodName = "cancelarNfse";
            ConsultarWebServiceMethodName = "consultarLoteRps";
        }
        /// <summary>
        /// If parsing the messages throws, the result carries only the raw reply in Xml and has no
        /// messages or protocol. The protocol is empty when nothing has set NFSETransmitir.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir is not null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                return new NFSERetorno()
                {
                    Xml = webMethodReturn.ToString()    
                };
            }
        }
        /// <summary>
        /// Replaces the send reply with the batch result once a protocol is known. Otherwise the
        /// original reply is passed on unchanged, so its error messages can still be parsed.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var consulta = GetProtocolo(webMethodReturn);
                   
             
            if(!string.IsNullOrEmpty(consulta))
            { 
                // Waiting first gives the batch time to be processed before its result is
                // requested; the result is requested even when the polling stopped at its 10-call
                // limit.
                AguardarProcessamentoLote(consulta);
                return GetWebServiceConsulta().ExecuteMethod<object>("consultarLoteRps", GetConsultarLoteRpsEnvio(consulta));
            }
            else
            {
                return webMethodReturn;
            }

        }
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]
            {
                GetXmlCancelarNfseEnvio(dados)
            };
        }
        /// <summary>
        /// Fills the shared NFSETransmitir from the query, creating it when absent and overwriting
        /// any protocol or provider already stored there. This must happen before
        /// GetConsultarLoteRpsEnvio, which reads the provider from it.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir is null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[]
            {
                GetConsultarLoteRpsEnvio(dados.Protocolo)
            };
        }
        /// <summary>
        /// Sending takes no arguments because everything comes from NFSETransmitir; the single
        /// parameter is the signed batch XML.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[]
            {
                GetXmlEnviarLoteRpsEnvio()
            };
        }
        #endregion
    }
}
