/*
 * Builds the signed XML requests for submitting a lot with one RPS and for cancelling an NFS-e,
 * and sends each with a fixed header message through the protected overrides of
 * NotaEletronicaServico. It also turns the XML replies into NFSERetorno objects. The lot is
 * assembled from NFSETransmitir by GetListaRps and its helpers, signed twice, and kept in
 * this.Xml, which GetNFSERetorno copies into its results. A reply without MensagemRetorno yields a
 * protocol that is also written back to NFSETransmitir. The status polling and reply
 * deserialization helpers work from that protocol and from the raw reply text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Anchieta.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Anchieta
{
    internal sealed class NotaAnchieta : NotaEletronicaServico
    {
        #region Constructors

        public NotaAnchieta(X509Certificate2 certificado, Ambiente ambiente)
            :
                base(certificado, ambiente)
        { }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// Polls the lot status with the given protocol. The loop always runs at least three times,
        /// and after that it keeps going for as long as the reply text contains
        /// ListaMensagemRetorno. The last reply is not returned to the caller.
        /// </summary>
        private void AguardarProcessamentoLote(string protocolo)
        {
            int contTentativa = 0;
            object webMethodReturn;
            do
            {
                contTentativa++;
                // Each attempt sends the header and a freshly built status query, wrapped in
                // ThreadUtils.WaitAndExecute with a delay value derived from the attempt counter.
                webMethodReturn = ThreadUtils.WaitAndExecute(() => this.GetWebService().ExecuteMethod<string>("ConsultarSituacaoLoteRps",
                                                                                                          this.GetnfseCabecMsg(),
                                                                                                          this.GetXmlConsultarSituacaoLoteRpsEnvio(protocolo)), contTentativa == 0 ? 0 : 5000);

            } while (webMethodReturn.ToString().Contains("ListaMensagemRetorno") || contTentativa < 3);
        }

        /// <summary>
        /// This fixed header is the first web method argument for the lot submission, the
        /// cancellation and the status poll, and it declares data version 1.00.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            return "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"1.00\"><versaoDados>1.00</versaoDados></cabecalho>";
        }

        /// <summary>
        /// The transmission reply is passed through unchanged, so GetNFSERetorno receives the raw
        /// response object.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return webMethodReturn;
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            // QuantidadeRps is fixed at 1 to match GetListaRps, which builds exactly one element,
            // and the ListaRps[0] accesses below depend on that. The lot Id "lote" is the
            // reference used by the outer signature.
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio()
            {
                LoteRps = new tcLoteRps()
                    {
                        Id = "lote",
                        versao = "1.00",
                        QuantidadeRps = 1,
                        NumeroLote = this.NFSETransmitir.Numero,
                        Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                        InscricaoMunicipal = this.NFSETransmitir.Prestador.IM,
                        ListaRps = this.GetListaRps()
                    }
            };

            // This runs before signing, so both signatures are computed over the object as it
            // stands after this call.
            this.SetSpecifiedProperty(enviarLoteRpsEnvio);
            // The RPS is signed first, with its InfRps Id as the reference, so this signature is
            // already part of the lot when the lot is signed on the next line.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id, this.Certificado);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.Id, this.Certificado);

            // Only this GetXml call is given the two schema resources. The result is kept in
            // this.Xml so GetNFSERetorno can report the sent XML next to the reply.
            this.Xml = this.GetXml(enviarLoteRpsEnvio, Properties.Resources.anchieta_nfse, Properties.Resources.anchieta_xmldsig_core_schema20020212);

            return this.Xml;
        }

        /// <summary>
        /// Status query body made of the prestador CNPJ, the municipal registration and the
        /// protocol. In the code shown, only the poll in AguardarProcessamentoLote uses it.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            return this.GetXml(new ConsultarSituacaoLoteRpsEnvio()
                {
                    Prestador = new tcIdentificacaoPrestador()
                        {
                            Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                            InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
                        },
                    Protocolo = protocolo
                });
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // CodigoCancelamento is the integer value of the TipoCancelamento enum, written as
            // text. The NFS-e is identified by the prestador in dados, not by NFSETransmitir.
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

            // Only the Pedido is signed, with the fixed Id "cancel" as the reference, and no
            // schema resources are passed to GetXml.
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, this.Certificado);

            return this.GetXml(cancelarNfseEnvio);
        }

        /// <summary>
        /// Returns the protocol only when the reply has no MensagemRetorno element, and stores it
        /// on NFSETransmitir as well. A reply that carries messages gives an empty string.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                var mensagensRetorno = from mr in XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true))
                                       select mr;

                if (webMethodReturn != null && mensagensRetorno.Count() == 0)
                {
                    this.NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn), XDocumentUtils.ToXPathElement("Protocolo"));
                    return this.NFSETransmitir.Protocolo;
                }

                return "";
            }
            catch
            {
                // Any failure while reading the reply, such as text that is not XML, is rethrown
                // as a plain Exception whose message is the raw reply. GetNFSERetorno catches it.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Lot query body. It has the same prestador and protocol shape as the status query but a
        /// different request type.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return this.GetXml(new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador()
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        private tcRps[] GetListaRps()
        {
            return new tcRps[]
                {
                    new tcRps()
                    {
                        // The InfRps Id is "rps" followed by the number and the series; for
                        // example, Numero 15 with Serie "A" gives "rps15A". Rebuilding DataEmissao
                        // from its fields drops fractional seconds and leaves Kind as Unspecified.
                        // Tipo is fixed at 1, and the enum-valued fields are cast to sbyte.
                        InfRps = new tcInfRps()
                        {
                            Id = "rps" + this.NFSETransmitir.Numero + this.NFSETransmitir.Serie,
                            IdentificacaoRps = new tcIdentificacaoRps()
                                {
                                    Numero = this.NFSETransmitir.Numero,
                                    Serie = this.NFSETransmitir.Serie,
                                    Tipo = 1
                                },
                            DataEmissao = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day,
                                                       this.NFSETransmitir.DataEmissao.Hour, this.NFSETransmitir.DataEmissao.Minute, this.NFSETransmitir.DataEmissao.Second),
                            NaturezaOperacao = (sbyte)this.NFSETransmitir.NaturezaOperacao,
                            OptanteSimplesNacional = (sbyte)this.NFSETransmitir.OptanteSimplesNacional,
                            IncentivadorCultural = (sbyte)this.NFSETransmitir.IncentivadorCultural,
                            RegimeEspecialTributacao = (sbyte)this.NFSETransmitir.RegimeEspecialTributacao,
                            Status = (sbyte)this.NFSETransmitir.Status,
                            Servico = this.GetServico(),
                            Prestador = this.GetPrestador(),
                            Tomador = this.GetTomador()
                        }
                    }
                };
        }

        /// <summary>
        /// The document type is chosen by length. "12345678000190" has 14 characters, which is more
        /// than 11, so it becomes Cnpj; an 11-digit value becomes Cpf. Convert.ToInt32 on the CEP
        /// needs digits only: "89900000" gives 89900000, a hyphen throws FormatException, and
        /// leading zeros are lost, so "01001000" gives 1001000.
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
                                    ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                                }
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

        /// <summary>
        /// The prestador is identified only by CNPJ and municipal registration.
        /// </summary>
        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// The service CodigoMunicipio comes from the prestador. An Aliquota below 1 is read as a
        /// fraction: 0.05 × 100 rounds to 5.00. Values of 1 or more pass through as given, so 3
        /// stays 3.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico()
                {
                    CodigoMunicipio = this.NFSETransmitir.Prestador.CodigoMunicipio,
                    CodigoTributacaoMunicipio = this.NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                    CodigoCnae = this.NFSETransmitir.Servico.CodigoCnae,
                    Discriminacao = this.NFSETransmitir.Servico.Discriminacao,
                    ItemListaServico = this.NFSETransmitir.Servico.ItemListaServico,
                    Valores = new tcValores()
                        {
                            BaseCalculo = this.NFSETransmitir.Servico.BaseCalculo,
                            IssRetido = (sbyte)this.NFSETransmitir.Servico.IssRetido,
                            ValorServicos = this.NFSETransmitir.Servico.ValorServico,
                            ValorIr = this.NFSETransmitir.Servico.ValorIr,
                            ValorIss = this.NFSETransmitir.Servico.ValorIss,
                            ValorCofins = this.NFSETransmitir.Servico.ValorCofins,
                            ValorCsll = this.NFSETransmitir.Servico.ValorCsll,
                            ValorPis = this.NFSETransmitir.Servico.ValorPis,
                            ValorInss = this.NFSETransmitir.Servico.ValorInss,
                            Aliquota = this.NFSETransmitir.Servico.Aliquota < 1 ? Math.Round(this.NFSETransmitir.Servico.Aliquota * 100, 2) : this.NFSETransmitir.Servico.Aliquota,
                            ValorLiquidoNfse = this.NFSETransmitir.Servico.ValorLiquidoNfse
                        }
                };
        }

        /// <summary>
        /// Maps each MensagemRetorno Codigo to its Mensagem, followed by Correcao passed through a
        /// formatter that adds a line break and a "Correção: " prefix. A reply without messages
        /// gives an empty dictionary. A repeated Codigo makes Dictionary.Add throw
        /// ArgumentException, which sends GetNFSERetorno to its fallback.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var retorno = new Dictionary<string, string>();

            var mensagensRetorno = from mr in XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true))
                                   select mr;

            foreach (var item in mensagensRetorno)
                retorno.Add(XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Codigo")), XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Mensagem")) +
                                                                                                        XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Correcao"), value => "\r\nCorreção: " + value));

            return retorno;
        }

        /// <summary>
        /// Picks the response type by substring, checked in order: the lot query reply, then the
        /// submission reply, otherwise the cancellation reply. The submission text gets an XML
        /// declaration prepended before it is deserialized. Returns the Item or Items payload.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            return xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta") ? XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item :
                   xmlWebMethodReturn.Contains("EnviarLoteRpsResposta") ? XmlUtils.Deserializar<EnviarLoteRpsResposta>("<?xml version='1.0' encoding='utf - 8'?>" + xmlWebMethodReturn).Items :
                                                                          XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion Methods

        /// <summary>
        /// Sets the service name and the web method names used for lot submission and cancellation.
        /// </summary>
        protected override void InitializeParameters()
        {
            this.ServiceName = "NfseWSService";
            this.TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            this.CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Picks the service description address according to Ambiente.
        /// </summary>
        protected override string GetWsdl()
        {
            if (Ambiente == Ambiente.Producao)
                return "https://nfse.ciga.sc.gov.br/webservice/v1?wsdl";
            else
                return "https://nfse.ciga.sc.gov.br/webservice/v1?wsdl";
        }

        /// <summary>
        /// Messages are read before the protocol, both from the same reply. If either step throws
        /// (repeated code, unreadable reply or GetProtocolo's rethrow), the result has neither. Its
        /// Xml is then the sent XML, " - " and the raw reply.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = GetProtocolo(webMethodReturn),
                    Xml = this.Xml
                };
            }
            catch
            {
                return new NFSERetorno()
                {
                    Xml = this.Xml + " - " + webMethodReturn.ToString()
                };
            }
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // The header comes first, then the signed lot. Building the lot is also what sets
            // this.Xml, which GetNFSERetorno reports.
            return new object[] { this.GetnfseCabecMsg(), this.GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The header comes first, then the signed cancellation. This path does not update
            // this.Xml, so a cancel result reports whatever this.Xml already held.
            return new object[] { this.GetnfseCabecMsg(), this.GetXmlCancelarNfseEnvio(dados) };
        }
    }
}
