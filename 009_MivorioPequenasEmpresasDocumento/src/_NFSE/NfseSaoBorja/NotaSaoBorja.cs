/*
 * Builds, signs and reads the DBSeller-schema XML messages for a municipal NFS-e web service:
 * sending a lot with one RPS, querying a lot by protocol, and cancelling an issued note. The
 * overrides name the web methods, supply each call's single XML argument and turn responses into
 * an NFSERetorno. State is shared through the NFSETransmitir object and the Xml field. A
 * transmission whose response carries no return messages stores the protocol on NFSETransmitir and
 * at once issues ConsultarLoteRps with it. A non-empty protocol later makes GetNFSERetorno return
 * the raw response instead of parsed messages.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoBorja
{
    public class NotaSaoBorja : NotaEletronicaServico
    {
        /// <summary>
        /// Builds the lot from NFSETransmitir and serializes it with the two schema resources. The
        /// result is also kept in the Xml field. The RPS is signed before the lot, so the lot
        /// signature, referencing LoteRps.id, is computed over content that already holds the RPS
        /// signature. Both signatures are taken after SetSpecifiedProperty so they see the object's
        /// final state.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviar = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Serie + NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            SetSpecifiedProperty(enviar);

            // Index 0 is the only entry GetListaRps creates. The signature references that RPS's
            // InfRps id.
            enviar.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviar.LoteRps.ListaRps[0], enviar.LoteRps.ListaRps[0].InfRps.id,
                Certificado);

            enviar.Signature = XmlUtils.GetSignature<SignatureType>(enviar, enviar.LoteRps.id, Certificado);

            Xml = GetXml(enviar, Properties.Resources.DbSeller_nfse, Properties.Resources.DbSeller_xmldsig_core_schema20020212);

            return Xml;
        }

        /// <summary>
        /// Builds a lot-status query for the given protocol, identifying the provider from
        /// NFSETransmitir.Prestador.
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
        /// Builds the lot query used right after transmission and by GetWebMethodParamsConsultar.
        /// NFSETransmitir.Prestador must already be set.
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
        /// Builds a cancellation request that identifies the note by provider CNPJ, municipal
        /// registration, note number and the provider's municipality code. The cancellation code is
        /// fixed at "2".
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelar = new CancelarNfse
            {
                CancelarNfseEnvio = new CancelarNfseEnvio
                {
                    Pedido = new tcPedidoCancelamento
                    {
                        InfPedidoCancelamento = new tcInfPedidoCancelamento
                        {
                            id = "cancel",
                            CodigoCancelamento = 2.ToString(),
                            IdentificacaoNfse = new tcIdentificacaoNfse
                            {
                                Cnpj = dados.Prestador.CPFCNPJ,
                                InscricaoMunicipal = dados.Prestador.IM,
                                Numero = dados.Numero,
                                CodigoMunicipio = dados.Prestador.CodigoMunicipio
                            }
                        }
                    }
                }
            };

            // The signature is computed over one serialization of the request, with an empty
            // reference. It is then spliced in just before the closing </Pedido> tag of a second
            // serialization, becoming Pedido's last child. This relies on GetXml producing the
            // same text both times.
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(GetXml(cancelar)), "",
                Certificado);

            return GetXml(cancelar).Replace("</Pedido>", signature + "</Pedido>");
        }

        /// <summary>
        /// Returns NFSETransmitir.Protocolo, setting it from the response only when the response is
        /// neither null nor a web-service error. It must also deserialize as EnviarLoteRpsResposta
        /// with an empty message list. Any exception is rethrown carrying the raw response text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null && !webMethodReturn.ToString().Contains("ErroWebServiceResposta"))
                {
                    var erro = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

                    if (erro.ListaMensagemRetorno.MensagemRetorno.Count == 0)
                        NFSETransmitir.Protocolo = erro.Protocolo;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// The lot always holds exactly one RPS. Its id concatenates "rps", the number and the
        /// series, in the reverse order from NumeroLote.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            var rps = new tcRps[1];
            rps[0] = new tcRps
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
                    DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,
                        NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute,
                        NFSETransmitir.DataEmissao.Second),
                    NaturezaOperacao = (sbyte) (NFSETransmitir.NaturezaOperacao + 1),
                    OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte) NFSETransmitir.IncentivadorCultural,
                    Status = (sbyte) NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador()
                }
            };
            return rps;
        }

        /// <summary>
        /// Fills the service taker from NFSETransmitir.Tomador.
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

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// The service's municipality code is taken from the taker's address, not from the
        /// provider.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae.ToString(),
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte) NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorIssRetido =
                        NFSETransmitir.Servico.IssRetido == Confirmacao.Sim
                            ? NFSETransmitir.Servico.ValorIssRetido
                            : decimal.Zero,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };
        }

        /// <summary>
        /// Turns a response into code-to-message pairs, formatted as the message, a newline and
        /// "Correção:" with the correction. A duplicate code makes Dictionary.Add throw, which
        /// GetNFSERetorno catches by returning only the raw XML. Lot-result and
        /// cancellation-confirmation payloads add no messages; instead they replace the Xml field
        /// with the raw response.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dictionary = new Dictionary<string, string>();
            var itens = GetItens(webMethodReturn.ToString());

            if (itens is ListaMensagemRetorno)
            {
                foreach (var mensagem in ((ListaMensagemRetorno) itens).MensagemRetorno.ToList())
                    dictionary.Add(mensagem.Codigo, string.Format("{0}{2}Correção: {1}", mensagem.Mensagem, mensagem.Correcao,
                        Environment.NewLine));
            }
            else if (itens is ErroWebServiceResposta)
                dictionary.Add(((ErroWebServiceResposta) itens).CodigoErro, ((ErroWebServiceResposta) itens).MensagemErro);
            else if (itens is CancelarNfseResposta)
            {
                foreach (var mensagem in ((CancelarNfseResposta) itens).ListaMensagemRetorno.MensagemRetorno)
                    dictionary.Add(mensagem.Codigo, string.Format("{0}{2}Correção: {1}", mensagem.Mensagem, mensagem.Correcao,
                        Environment.NewLine));
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
                Xml = webMethodReturn.ToString();

            return dictionary;
        }

        /// <summary>
        /// The Contains checks run in this order, so a text mentioning EnviarLoteRpsResposta is
        /// read as a send response before any other match. Text matching none of the three markers
        /// is assumed to be a cancellation response, and deserialization errors propagate to the
        /// caller.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).ListaMensagemRetorno;
            else if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("ErroWebServiceResposta"))
                return XmlUtils.Deserializar<ErroWebServiceResposta>(xmlWebMethodReturn);
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn);
        }

        #region Construtores
        public NotaSaoBorja(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }
        #endregion

        #region Overrides
        protected override string GetWsdl()
        {
            // Production environment selects the production endpoint; every other value selects
            // the homologation endpoint.
            return Ambiente == Ambiente.Producao
                ? "https://nfse.saoborja.rs.gov.br/webservice/index/producao?wsdl"
                : "http://hom.nfse.saoborja.rs.gov.br:81/webservice/index/producao?wsdl";
        }

        /// <summary>
        /// Sets the service name and the web method names used for transmitting, querying and
        /// cancelling.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "DBSellerService";

            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// With no protocol, messages are parsed from the response and Xml is whatever the parsing
        /// left in the field: the signed lot, or the raw response for lot and cancellation results.
        /// With a protocol, the messages are empty and Xml is the raw response.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = string.IsNullOrEmpty(NFSETransmitir?.Protocolo) ? GetMensagensRetorno(webMethodReturn) : new Dictionary<string, string>(),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = string.IsNullOrEmpty(NFSETransmitir?.Protocolo) ? Xml : webMethodReturn.ToString()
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
        /// When a protocol is available after sending, the lot is queried immediately with it, and
        /// the query's response replaces the transmission response.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = GetProtocolo(webMethodReturn);
            if (!string.IsNullOrEmpty(protocolo))
                return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRpsEnvio(protocolo));

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]
            {
                GetXmlCancelarNfseEnvio(dados)
            };
        }

        /// <summary>
        /// NFSETransmitir is created when absent because the query builder and GetNFSERetorno read
        /// Prestador and Protocolo from it.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            // Setting the protocol here makes GetNFSERetorno return the raw query response rather
            // than parsed messages.
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[]
            {
                GetConsultarLoteRpsEnvio(dados.Protocolo)
            };
        }

        /// <summary>
        /// Each call builds and signs a fresh lot from the current NFSETransmitir, overwriting the
        /// Xml field.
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
