/*
 * Builds, signs and sends NFS-e requests to one municipal SOAP service and turns its XML replies
 * into NFSERetorno objects. The overrides give the base class NotaEletronicaServico the service
 * and method names, the WSDL address and the parameter arrays for transmitting, cancelling and
 * querying; every array starts with the same fixed header. A transmission carries a lot with
 * exactly one RPS, signed once on the RPS and once on the lot. When the reply holds no
 * MensagemRetorno, the protocol is stored in NFSETransmitir.Protocolo and the lot situation is
 * queried, up to three calls in all. NFSETransmitir and the Xml property are shared state, filled
 * while building and sending and read again when the result is assembled.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces;
using Mivorio.PequenasEmpresas.Utils;

#pragma warning disable 1591

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense
{
    internal sealed class NotaJossense : NotaEletronicaServico
    {
        #region Constructors

        /// <summary>
        /// Only hands the certificate and environment to the base; the certificate comes back as
        /// Certificado when the lot and the cancellation request are signed.
        /// </summary>
        public NotaJossense(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// Queries the lot situation for the given protocol and repeats the query while the reply
        /// text contains "E178", for at most three calls, returning the last reply whatever it
        /// holds.
        /// </summary>
        private object AguardarProcessamentoLote(string protocolo)
        {
            var tentativa = 0;

            object resultado = null;
            bool tentarNovamente;
            do
            {
                // The counter is raised before the call, so on the first pass it is already 1 and
                // the delay argument below is 5000 on every pass, the first included.
                tentativa++;

                resultado = ThreadUtils.WaitAndExecute(() =>
                    GetWebService().ExecuteMethod<string>(
                        "ConsultarSituacaoLoteRpsV3",
                        GetnfseCabecMsg(),
                        GetXmlConsultarSituacaoLoteRpsEnvio(protocolo)
                    ),
                    tentativa == 0 ? 0 : 5000);

                // Trace: pass 1 (tentativa 1) and pass 2 (tentativa 2) retry on "E178"; pass 3
                // stops because 3 < 3 is false, even if "E178" is still present.
                tentarNovamente = resultado.ToString().Contains("E178") && tentativa < 3;
            } while (tentarNovamente);

            return resultado;
        }

        /// <summary>
        /// Fixed ABRASF header, version 1.00, sent as the first parameter of every web method call
        /// in this class, the situation poll included.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            const string nfseCabecMsg = "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"1.00\"><versaoDados>1.00</versaoDados></cabecalho>";
            return nfseCabecMsg;
        }

        /// <summary>
        /// An empty message map is read as acceptance: the protocol is pulled from the reply and
        /// the lot situation is polled. Any MensagemRetorno makes the raw reply the result, with no
        /// polling.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var mensagens = GetMensagensRetorno(webMethodReturn);

            if (mensagens.Count == 0)
            {
                return AguardarProcessamentoLote(GetProtocolo(webMethodReturn));
            }
            else
            {
                return webMethodReturn;
            }
        }


        /// <summary>
        /// Builds the lot from NFSETransmitir, signs it and stores the serialized XML in Xml, which
        /// GetNFSERetorno later prefers over the raw reply.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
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

            // Runs before both signatures so that the signed content already includes whatever
            // this call changes on the object.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The RPS is signed first, referencing its InfRps Id; the lot is signed afterwards, so
            // the lot's signed content includes this RPS signature.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = 
                XmlUtils.GetSignature<SignatureType>(
                    enviarLoteRpsEnvio.LoteRps.ListaRps[0],
                    enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id,
                    this.Certificado);

            // The lot signature references LoteRps.Id, the fixed value "lote", and is attached to
            // the envelope, outside the signed element.
            enviarLoteRpsEnvio.Signature = 
                XmlUtils.GetSignature<SignatureType>(
                    enviarLoteRpsEnvio, 
                    enviarLoteRpsEnvio.LoteRps.Id,
                    this.Certificado);

            // The two schema resources are handed to GetXml along with the signed envelope.
            this.Xml = GetXml(enviarLoteRpsEnvio,
                Properties.Resources.anchieta_nfse,
                Properties.Resources.anchieta_xmldsig_core_schema20020212);

            return this.Xml;
        }

        /// <summary>
        /// Used only by the polling loop; prestador data comes from NFSETransmitir, so it must
        /// still hold the lot that was just sent.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };
            return GetXml(consultarSituacaoLoteRpsEnvio);
        }

        private string GetXmlConsultarSituacaoLoteRpsEnvio(NFSEConsultar dados)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = dados.Prestador.CPFCNPJ,
                    InscricaoMunicipal = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            };
            return GetXml(consultarSituacaoLoteRpsEnvio);
        }
        private string GetXmlConsultarLoteRpsEnvio(NFSEConsultar dados)
        {
            var consultarSituacaoLoteRpsEnvio = new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = dados.Prestador.CPFCNPJ,
                    InscricaoMunicipal = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            };
            return GetXml(consultarSituacaoLoteRpsEnvio);
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // CodigoCancelamento is the numeric value of the TipoCancelamento enum as text, e.g. a
            // member with value 2 becomes "2". Id "cancel" is the reference the signature below
            // points to.
            var cancelarNfseEnvio = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        Id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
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

            // Only the Pedido element is signed; the envelope carries no signature of its own.
            cancelarNfseEnvio.Pedido.Signature = 
                XmlUtils.GetSignature<SignatureType>(
                    cancelarNfseEnvio.Pedido, 
                    cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id,
                    this.Certificado);

            return GetXml(cancelarNfseEnvio);
        }

        /// <summary>
        /// Reads the Protocolo node from a reply without MensagemRetorno and also writes it to
        /// NFSETransmitir.Protocolo, which GetNFSERetorno later copies into the result.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                var mensagens = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(
                    XDocumentUtils.ToXPathElement("MensagemRetorno", true));

                // A reply with any MensagemRetorno gives "" and leaves NFSETransmitir.Protocolo
                // untouched.
                if (webMethodReturn != null && mensagens.Count() == 0)
                {
                    var numeroProtocolo = XDocumentUtils.ToXDocument(webMethodReturn).GetNodeValue(
                        XDocumentUtils.ToXPathElement("Protocolo"));

                    NFSETransmitir.Protocolo = numeroProtocolo;

                    return NFSETransmitir.Protocolo;
                }

                return "";
            }
            catch
            {
                // Any failure while parsing or reading the reply is rethrown as a plain Exception
                // whose message is the whole reply text, and the original exception is dropped.
                throw new Exception(webMethodReturn.ToString());
            }
        }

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

            return GetXml(consultarLoteRpsEnvio);
        }

        private tcRps[] GetListaRps()
        {
            // The lot always holds exactly one RPS, which matches QuantidadeRps = 1 in the lot
            // built above.
            var rps = new tcRps[1];

            // Id joins "rps", the number and the series with no separator. Tipo is fixed at 1.
            // DataEmissao is rebuilt from its parts, so milliseconds are dropped and the value's
            // Kind becomes Unspecified.
            rps[0] = new tcRps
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
                    DataEmissao = new DateTime(
                        NFSETransmitir.DataEmissao.Year,
                        NFSETransmitir.DataEmissao.Month,
                        NFSETransmitir.DataEmissao.Day,
                        NFSETransmitir.DataEmissao.Hour,
                        NFSETransmitir.DataEmissao.Minute,
                        NFSETransmitir.DataEmissao.Second),
                    NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                    OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                    RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                    Status = (sbyte)NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador()
                }
            };

            return rps;
        }

        private tcDadosTomador GetTomador()
        {
            // A CPFCNPJ longer than 11 characters is sent as Cnpj, otherwise as Cpf: 14 digits
            // give Cnpj, 11 give Cpf. A null CPFCNPJ throws on Length. CEP must hold digits only,
            // because Convert.ToInt32 throws on text such as a hyphen, and leading zeros are lost
            // in the integer.
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                            ? ItemChoiceType.Cnpj
                            : ItemChoiceType.Cpf)
                    },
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
                    Email = NFSETransmitir.Tomador.Email,
                },
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
            };
        }

        private tcDadosServico GetServico()
        {
            // Aliquota below 1 is taken as a fraction and turned into a percentage rounded to two
            // places, e.g. 0.035 → 3.5 and 0.05 → 5; a value of 1 or more, e.g. 2, is sent
            // unchanged.
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    Aliquota = (NFSETransmitir.Servico.Aliquota < 1)
                        ? Math.Round((NFSETransmitir.Servico.Aliquota * 100), 2)
                        : NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };
        }

        /// <summary>
        /// Maps Codigo to Mensagem, with the Correcao text appended on a new line when it is
        /// present. Messages sharing a code in one reply are joined on new lines.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // Returns an empty map when the reply has no MensagemRetorno, which GetReturnTrasmitir
            // takes as success.
            var mensagens = new Dictionary<string, string>();

            var mensagensRetorno = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(
                XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            foreach (var mensagem in mensagensRetorno)
            {
                // The Correcao suffix is added only when that node is present. Trace: two messages
                // with code "X" and texts "a" and "b" give "a\r\nb".
                mensagens[mensagem.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo"))] = (mensagens.TryGetValue(mensagem.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo")), out var anterior) ? anterior + "\r\n" : "") + (
                    mensagem.GetNodeValue(
                        XDocumentUtils.ToXPathElement("Mensagem")) +
                        mensagem.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao"),
                            (value) => "\r\nCorreção: " + value));
            }

            return mensagens;
        }

        /// <summary>
        /// Picks the reply type by searching the raw text for a root name and keeps the first
        /// message per code, through AdicionarErro. Text matching neither test is deserialized as a
        /// cancellation reply; if that throws, GetNFSERetorno catches it.
        /// </summary>
        private Dictionary<string, string> GetItens(string xmlWebMethodReturn)
        {
            Dictionary<string, string> mensagens = new Dictionary<string, string>();

            object retorno;

            // "ConsultarSituacaoLoteRpsResposta" does not contain this text, so a situation reply
            // never lands in this branch.
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
            {
                var result = XmlUtils
                    .Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn)
                    .Item;

                if (result is ListaMensagemRetorno)
                {
                    ((ListaMensagemRetorno)result).MensagemRetorno.ToList().ForEach(x =>
                        AdicionarErro(ref mensagens, x));
                }
            }
            else if (xmlWebMethodReturn.Contains("ConsultarSituacaoLoteRpsResposta "))
            {
                // The test above includes a trailing space, so it matches only when the root name
                // is followed by a space in the text, e.g. before an attribute.
                var consultarSituacaoLoteRpsRepsosta = XmlUtils
                    .Deserializar<ConsultarSituacaoLoteRpsResposta>(xmlWebMethodReturn);

                // Only the first message list decides whether errors exist; when it has any, every
                // message list in Items is collected.
                var erros = consultarSituacaoLoteRpsRepsosta.Items
                    .ToList()
                    .OfType<ListaMensagemRetorno>()
                    .FirstOrDefault()
                    ?.MensagemRetorno;


                if (erros != null && erros.Any())
                {
                    consultarSituacaoLoteRpsRepsosta.Items
                        .ToList()
                        .OfType<ListaMensagemRetorno>()
                        .ToList()
                        .ForEach(x => x.MensagemRetorno.ToList()
                            .ForEach(y => AdicionarErro(ref mensagens, y))
                        );
                }
            }
            else
            {
                // Cancellation replies add their messages when the reply carries a message list.
                retorno = XmlUtils
                    .Deserializar<CancelarNfseResposta>(xmlWebMethodReturn)
                    .Item;

                // Any other Item type yields an empty map.
                if (retorno is ListaMensagemRetorno)
                {
                    ((ListaMensagemRetorno)retorno).MensagemRetorno.ToList().ForEach(x =>
                        AdicionarErro(ref mensagens, x));
                }
            }

            return mensagens;
        }

        /// <summary>
        /// Keeps only the first message for each code; later ones with the same code are dropped,
        /// unlike GetMensagensRetorno, which joins them.
        /// </summary>
        private void AdicionarErro(ref Dictionary<string, string> dicionario, tcMensagemRetorno erro)
        {
            if (!dicionario.ContainsKey(erro.Codigo))
            {
                dicionario.Add(erro.Codigo, erro.Mensagem);
            }
        }

        /// <summary>
        /// These names are the SOAP operations for transmit, cancel and query. The situation poll
        /// instead calls "ConsultarSituacaoLoteRpsV3" by name.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "NotaFiscalSoap";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRpsV3";
            CancelarWebServiceMethodName = "CancelarNfseV3";
            ConsultarWebServiceMethodName = "ConsultarLoteRpsV3";
        }

        protected override string GetWsdl()
        {
            // Both branches yield the same WSDL address, so the Ambiente value does not change the
            // endpoint here.
            return Ambiente == Ambiente.Producao
                ? "https://notajoseense.sjc.sp.gov.br/notafiscal-ws/NotaFiscalSoap?wsdl"
                : "https://notajoseense.sjc.sp.gov.br/notafiscal-ws/NotaFiscalSoap?wsdl";
        }

        /// <summary>
        /// Xml is the signed lot when this instance transmitted one, else the raw reply. Protocolo
        /// is null when NFSETransmitir is null.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetItens(webMethodReturn.ToString()),
                    Protocolo = NFSETransmitir?.Protocolo,
                    Xml = Xml ?? webMethodReturn.ToString()
                };
            }
            catch
            {
                // On any failure only Xml is filled, as "<sent xml> - <reply>", and Mensagens and
                // Protocolo stay at their defaults.
                return new NFSERetorno
                {
                    Xml = $"{Xml} - {webMethodReturn}"
                };
            }
        }

        /// <summary>
        /// Building the second parameter signs the lot and also sets Xml, so a call here always
        /// replaces the stored XML.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetnfseCabecMsg(), GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] {GetnfseCabecMsg(), GetXmlCancelarNfseEnvio(dados)};
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new object[] {GetnfseCabecMsg(), GetXmlConsultarLoteRpsEnvio(dados)};
        }

        #endregion Methods
    }
}
