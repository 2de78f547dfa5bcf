/*
 * Builds, signs and sends a one-RPS NFS-e batch through a web service client, then polls the batch
 * status and turns the service's XML replies into code-to-message dictionaries. On transmission,
 * GetWebMethodParamsTransmitir calls GetXmlEnviarLoteRpsEnvio, which assembles the request objects
 * from NFSETransmitir through the Get* builders, signs them and serializes them. The reply reaches
 * GetReturnTrasmitir, which extracts the protocol, polls with AguardarProcessamentoLote and
 * returns one final ConsultarLoteRps reply. NFSETransmitir and its Protocolo are shared state read
 * by GetConsultarLoteRps, so each consultation path sets them first. Every GetWebService call
 * builds a new client from CurrentOperation, environment, certificate, WSDL address and layout
 * version.
 */
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGuarapuava.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Govbr
{
    internal sealed class NotaGovbr202 : NotaEletronicaServico
    {
        /// <summary>
        /// Read only by BuscarVersaoGovBr; it affects nothing but the layout version string.
        /// </summary>
        private readonly MunicipioNFSe _municipioNFSe;

        public NotaGovbr202(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao, MunicipioNFSe municipioNFSe) :
            base(certificado, ambiente, NFSEConfiguracao)
        {
            _municipioNFSe = municipioNFSe;
        }

        private string BuscarVersaoGovBr()
        {
            // SistemaGovbr202 gives "2.02" and any other MunicipioNFSe value gives "2.03"; the
            // string goes into the batch's versao attribute and into the web service client.
            return _municipioNFSe == MunicipioNFSe.SistemaGovbr202 ? "2.02" : "2.03";
        }

        private string GetEnderecoWsdl()
        {
            // Used only when no WSDL address is configured (see GetWsdl); any environment other
            // than Producao selects the test endpoint.
            return Ambiente == Ambiente.Producao
                ? "https://nfse.guarapuava.pr.gov.br/NFSe.Portal.Integracao/Services.svc?wsdl"
                : "https://nfse.guarapuava.pr.gov.br/NFSe.Portal.Integracao.Teste/Services.svc?wsdl";
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // The reply is cut at the first <EnviarLoteRpsResposta tag so leading text is
                // dropped before parsing. If the tag is absent, IndexOf gives -1, Substring throws
                // and the catch returns null, which GetReturnTrasmitir treats as a rejection. On a
                // null reply, whatever Protocolo already holds is returned.
                if (webMethodReturn != null)
                    NFSETransmitir.Protocolo = webMethodReturn.ToString()
                        .Substring(webMethodReturn.ToString().IndexOf("<EnviarLoteRpsResposta"))
                        .ToXDocument()
                        .GetNodeValue("Protocolo".ToXPathElement());
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                return null;
            }
        }

        private object GetOperationConsultarLoteRps()
        {
            // CurrentOperation must be set before GetWebService, because the client is built from
            // it.
            CurrentOperation = Operation.Consultar;
            return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRps());
        }

        /// <summary>
        /// Repeats the batch query until Situacao is 3 or more, or five queries have been made. For
        /// example, replies with Situacao 2, 2 and 4 stop the loop after three calls. The replies
        /// are discarded; GetReturnTrasmitir makes its own query afterwards.
        /// </summary>
        private void AguardarProcessamentoLote()
        {
            var i = 0;
            var situacoes = 0;
            var consultarLoteRps = new object();
            CurrentOperation = Operation.Consultar;

            do
            {
                // The first pass passes a delay of 0 and later passes pass 5000, so only repeat
                // queries are delayed.
                consultarLoteRps = ThreadUtils.WaitAndExecute(() => { return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRps()); }, i == 0 ? 0 : 5000);

                // A missing Situacao node defaults to "3", which ends the loop. A non-numeric
                // value makes int.Parse throw, and a reply without <ConsultarLoteRpsResposta makes
                // Substring throw. Neither exception is caught here.
                situacoes = int.Parse(consultarLoteRps.ToString()
                        .Substring(consultarLoteRps.ToString().IndexOf("<ConsultarLoteRpsResposta"))
                        .ToXDocument()
                        .GetNodeValueNullable("Situacao".ToXPathElement()) ?? "3");

                i++;
            } while (situacoes < 3 && i < 5);
        }

        /// <summary>
        /// More than 11 characters selects the Cnpj element, otherwise Cpf: a 14-digit value gives
        /// Cnpj and an 11-digit one gives Cpf. A null string throws on Length.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }


        /// <summary>
        /// The Id "lote" + Numero is also passed as the signature reference, so it must stay the
        /// same as the Id of the signed LoteRps. The batch always declares a single RPS, matching
        /// the one-element array from GetListaRps.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var loteRps = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote" + NFSETransmitir.Numero,
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps(),
                    versao = BuscarVersaoGovBr()
                }
            };
            // Signing comes after every field and flag is set, since the signature is computed
            // from loteRps.
            SetSpecifiedProperty(loteRps);
            loteRps.Signature = XmlUtils.GetSignature<SignatureType>(loteRps, loteRps.LoteRps.Id, Certificado);
            // The default ABRASF namespace declaration is removed from the serialized text, and
            // the result is also kept in the Xml property.
            Xml = GetXml(loteRps).Replace(" xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", "");

            return Xml;
        }

        /// <summary>
        /// The XML is built by string formatting with no escaping. It always uses the Cnpj element,
        /// whatever the length of CPFCNPJ, unlike GetCpfCnpj.
        /// </summary>
        private string GetConsultarLoteRps()
        {
            return string.Format(
                "<ConsultarLoteRpsEnvio><Prestador><CpfCnpj><Cnpj>{0}</Cnpj></CpfCnpj><InscricaoMunicipal>{1}</InscricaoMunicipal></Prestador><Protocolo>{2}</Protocolo></ConsultarLoteRpsEnvio>",
                NFSETransmitir.Prestador.CPFCNPJ, NFSETransmitir.Prestador.IM, NFSETransmitir.Protocolo);
        }

        /// <summary>
        /// The NFS-e number serves as both the request Id and the identified Numero, and
        /// CodigoCancelamento is fixed at 1.
        /// </summary>
        private object GetCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfse = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = dados.Numero,
                        CodigoCancelamento = 1,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero
                        }
                    }
                }
            };

            // The default namespace declaration is removed here in the same way as for the
            // transmitted batch.
            return GetXml(cancelarNfse).Replace(" xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", "");
        }

        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    // The Id is "drps" + Numero + Serie, so number 15 with series A gives
                    // "drps15A". The prefix keeps it different from the RPS Id built in GetRps.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Id = "drps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        Rps = GetRps(),
                        Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,
                            NFSETransmitir.DataEmissao.Day),
                        RegimeEspecialTributacao = (sbyte) NFSETransmitir.RegimeEspecialTributacao,
                        OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
                        IncentivoFiscal = (sbyte) NFSETransmitir.IncentivadorCultural,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        private tcInfRps GetRps()
        {
            // The Id is "rps" + Numero + Serie, for example "rps15A".
            return new tcInfRps
            {
                Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,
                    NFSETransmitir.DataEmissao.Day),
                Status = (sbyte) NFSETransmitir.Status,
                IdentificacaoRps = GetIdentificacaoRps()
            };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = GetIdentificacaoTomador(),
                Endereco = GetEnderecoTomador(),
                Contato = GetContatoTomador()
            };
        }

        private tcContato GetContatoTomador()
        {
            return new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email
            };
        }

        /// <summary>
        /// The CEP is converted with ToString, so it is sent exactly as that conversion renders it.
        /// </summary>
        private tcEndereco GetEnderecoTomador()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            // Applies the same more-than-11-characters rule as GetCpfCnpj, here to the customer's
            // document.
            return new tcIdentificacaoTomador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    Item = NFSETransmitir.Tomador.CPFCNPJ,
                    ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                        ? ItemChoiceType.Cnpj
                        : ItemChoiceType.Cpf
                }
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosServico GetServico()
        {
            // When NaturezaOperacao is TributacaoForaMunicipio, CodigoMunicipio comes from the
            // customer's address; otherwise it comes from the provider. ItemListaServico without a
            // dot gets one after its first two characters, so "1401" becomes "14.01". A value
            // shorter than two characters makes Insert throw.
            var servico = new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio
                    ? NFSETransmitir.Tomador.Endereco.CodigoMunicipio
                    : NFSETransmitir.Prestador.CodigoMunicipio,
                MunicipioIncidencia = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio.ToString(),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.Contains(".")
                    ? NFSETransmitir.Servico.ItemListaServico
                    : NFSETransmitir.Servico.ItemListaServico.Insert(2, "."),
                Valores = GetTcValoresDeclaracaoServico(),
                IssRetido = Convert.ToSByte(NFSETransmitir.Servico.IssRetido),
                ExigibilidadeISS = Convert.ToSByte(NFSETransmitir.Servico.ExigibilidadeIss)
            };

            // The withholding party is set only when ISS is retained (IssRetido 1); otherwise
            // ResponsavelRetencao keeps its default.
            if (servico.IssRetido == 1)
                servico.ResponsavelRetencao = 1;

            return servico;
        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
            // An Aliquota below 1 is treated as a fraction and turned into a percentage rounded to
            // two places, so 0.0275 becomes 2.75. Values of 1 or more are sent unchanged as
            // percentages.
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota < 1
                    ? Math.Round(NFSETransmitir.Servico.Aliquota * 100, 2)
                    : NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado
            };
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is always 1.
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        /// <summary>
        /// A reply that is already a dictionary passes straight through. Otherwise the reply text
        /// is checked in order for the consult, cancel and send response elements, and only the
        /// first match is parsed. A reply matching none of them gives an empty dictionary.
        /// Dictionary.Add throws if two messages share a Codigo.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return webMethodReturn as Dictionary<string, string>;

            var dicionario = new Dictionary<string, string>();

            if (webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
            {
                var erros = webMethodReturn.ToString().Substring(webMethodReturn.ToString().IndexOf("<ConsultarLoteRpsResposta"))
                    .ToXDocument()
                    .Root
                    .XPathSelectElements("MensagemRetorno".ToXPathElement(true));

                foreach (var erro in erros)
                    dicionario.Add(erro.GetNodeValue("Codigo".ToXPathElement()), erro.GetNodeValue("Mensagem".ToXPathElement()) + erro.GetNodeValue("Correcao".ToXPathElement()));
            }
            else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
            {
                var erros = webMethodReturn.ToString().Substring(webMethodReturn.ToString().IndexOf("<CancelarNfseResposta"))
                    .ToXDocument()
                    .Root
                    .XPathSelectElements("MensagemRetorno".ToXPathElement(true));

                // Code E79 keeps its Mensagem and adds a hint to use the NFS-e status query. Every
                // other cancellation message keeps only its Correcao text.
                foreach (var erro in erros)
                    dicionario.Add(erro.GetNodeValue("Codigo".ToXPathElement()),
                        erro.GetNodeValue("Codigo".ToXPathElement()) == "E79"
                            ? erro.GetNodeValue("Mensagem".ToXPathElement()) + ".\r\nUtilize a Consulta Status NFS-e!"
                            : erro.GetNodeValue("Correcao".ToXPathElement()));
            }
            else if (webMethodReturn.ToString().Contains("EnviarLoteRpsResposta"))
            {
                var erros = webMethodReturn.ToString().Substring(webMethodReturn.ToString().IndexOf("<EnviarLoteRpsResposta"))
                    .ToXDocument()
                    .Root
                    .XPathSelectElements("MensagemRetorno".ToXPathElement(true));

                // The Correcao text goes through a formatter that prefixes it with a line break
                // and "Correção: " before it is appended to Mensagem.
                foreach (var erro in erros)
                    dicionario.Add(erro.GetNodeValue("Codigo".ToXPathElement()), erro.GetNodeValue("Mensagem".ToXPathElement()) + erro.GetNodeValue("Correcao".ToXPathElement()
                        , value => "\r\nCorreção: " + value)
                    );
            }

            return dicionario;
        }

        /// <summary>
        /// These names select the service and the web methods the base class calls for
        /// transmitting, consulting and cancelling.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NFSEServices";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override string GetWsdl()
        {
            // A non-empty configured address takes precedence. A null ConfiguracaoNFSe or an empty
            // address falls back to the built-in environment address.
            return
                string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? 
                GetEnderecoWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A non-empty protocol means the batch was accepted. The batch is then polled, and the
            // raw reply of one last query is returned. Otherwise the send reply's messages are
            // returned as a dictionary.
            var protocolo = GetProtocolo(webMethodReturn);

            if (!string.IsNullOrEmpty(protocolo))
            {
                NFSETransmitir.Protocolo = protocolo;
                AguardarProcessamentoLote();
                return GetOperationConsultarLoteRps();
            }

            return GetMensagensRetorno(webMethodReturn);
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A consultation can run without a prior transmission, so a fresh NFSETransmitir is
            // created to carry the protocol and provider that GetConsultarLoteRps reads.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;

            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRps() };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Protocolo becomes an empty string when there has been no transmission or
                // consultation state.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = webMethodReturn.ToString()
                };
            }
            catch
            {
                // If parsing the messages throws, the result carries only the raw reply text, with
                // no messages or protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override IWebService GetWebService()
        {
            // A new client is built on every call, so it picks up any change to CurrentOperation
            // or the configured WSDL.
            var webService = new Govbr202WebService(CurrentOperation, Ambiente, Certificado, GetWsdl(), BuscarVersaoGovBr());
            return webService;
        }
    }
}
