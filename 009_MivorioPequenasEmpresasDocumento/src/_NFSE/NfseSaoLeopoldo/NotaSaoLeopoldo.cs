/*
 * Builds, signs and reads the XML messages for a municipal service-invoice web service, plugging
 * into the NotaEletronicaServico base through its overrides. To send, GetWebMethodParamsTransmitir
 * builds a one-RPS batch from the inherited NFSETransmitir state and signs the RPS, then the
 * batch. GetReturnTrasmitir then takes the protocol from the reply, or falls back to the reply's
 * error messages. Consulting writes the protocol and provider into NFSETransmitir, creating it
 * when absent, so both the query and the later NFSERetorno can read them. GetNFSERetorno turns any
 * reply into messages, protocol and the raw XML that GetMensagensRetorno stores in Xml for
 * successful replies.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Tomador = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Tomador;
using Prestador = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Prestador;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo
{
    internal sealed class NotaSaoLeopoldo : NotaEletronicaServico
    {
        /// <summary>
        /// Hands the certificate and environment to the base class; no other state is set up here.
        /// </summary>
        public NotaSaoLeopoldo(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// The batch carries exactly one RPS, so QuantidadeRps = 1 matches the one-element array
        /// from GetListaRps, and the batch number reuses the invoice number.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio =
                new EnviarLoteRpsEnvio
                {
                    LoteRps =
                        new tcLoteRps
                        {
                            id = "lote",
                            QuantidadeRps = 1,
                            NumeroLote = NFSETransmitir.Numero,
                            Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                            InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                            ListaRps = GetListaRps()
                        }

                };

            // Runs before either signature is computed, so any change it makes to the object tree
            // is already part of the signed content.
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            // The RPS is signed first, over element [0], which is the only element, and references
            // the InfRps id built in GetListaRps.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature =
                XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0],
                                      enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
            // The batch signature is computed after the RPS signature is attached, so the content
            // under the "lote" id already includes the inner signature.
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio,
                                                                 enviarLoteRpsEnvio.LoteRps.id,
                                                                 Certificado);

            // Only this request is serialized with the two embedded schema resources; the cancel
            // and query messages are serialized without them.
            return GetXml(enviarLoteRpsEnvio, Properties.Resources.Sao_Leopoldo_nfse,
                          Properties.Resources.Sao_Leopoldo_xmldsig_core_schema20020212);
        }

        /// <summary>
        /// Identifies the invoice to cancel by provider CNPJ, municipal registration, municipality
        /// code and invoice number, with the cancellation code fixed at "1".
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio =
                new CancelarNfseEnvio
                {
                    Pedido =
                        new tcPedidoCancelamento
                        {
                            InfPedidoCancelamento =
                                new tcInfPedidoCancelamento
                                {
                                    id = "cancel",
                                    CodigoCancelamento = "1",
                                    IdentificacaoNfse =
                                        new tcIdentificacaoNfse
                                        {
                                            Cnpj = dados.Prestador.CPFCNPJ,
                                            InscricaoMunicipal = dados.Prestador.IM,
                                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                                            Numero = dados.Numero
                                        }
                                }
                        }
                };

            SetSpecifiedProperty(cancelarNfseEnvio);
            // The signature is computed over Pedido, referencing the "cancel" id, but it is stored
            // on the envelope root.
            cancelarNfseEnvio.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido,
                                                                 cancelarNfseEnvio.Pedido.InfPedidoCancelamento.id,
                                                                 Certificado);

            return GetXml(cancelarNfseEnvio);
        }


        /// <summary>
        /// Reads the reply as EnviarLoteRpsResposta, whose Items and ItemsElementName arrays run in
        /// parallel. For example, names [NumeroLote, DataRecebimento, Protocolo] give pos 2, so
        /// Items[2] is taken as the protocol. A null reply leaves NFSETransmitir.Protocolo as it
        /// was and returns it.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var listaMensagemRetorno =
                        XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

                    var pos =
                        Array.IndexOf(listaMensagemRetorno.ItemsElementName,
                                      ItemsChoiceType3.Protocolo);

                    // When there is no Protocolo element, the result is an empty string, which
                    // GetReturnTrasmitir treats as a rejection.
                    NFSETransmitir.Protocolo = pos != -1 ? listaMensagemRetorno.Items[pos].ToString() : string.Empty;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // A parse failure is rethrown with the raw reply text as the message, and the
                // original exception is not kept.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// The query identifies the batch only by provider and protocol, and no signature is
        /// applied.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var consultarLoteRpsEnvio =
                new ConsultarLoteRpsEnvio
                {
                    Prestador =
                        new tcIdentificacaoPrestador
                        {
                            Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                            InscricaoMunicipal = NFSETransmitir.Prestador.IM
                        },
                    Protocolo = protocolo
                };

            return GetXml(consultarLoteRpsEnvio);
        }

        #region Métodos auxilizares

        /// <summary>
        /// The InfRps id concatenates number and series; for example, number 15 and series "A" give
        /// "rps15A", which the RPS signature then references.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new[]{
                new tcRps
                    {
                        InfRps =
                            new tcInfRps
                            {
                                id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                                IdentificacaoRps =
                                        new tcIdentificacaoRps
                                        {
                                            Numero = NFSETransmitir.Numero,
                                            Serie = NFSETransmitir.Serie,
                                            Tipo = 1
                                        },
                                        DataEmissao =
                                            new DateTime(NFSETransmitir.DataEmissao.Year,
                                                         NFSETransmitir.DataEmissao.Month,
                                                         NFSETransmitir.DataEmissao.Day,
                                                         NFSETransmitir.DataEmissao.Hour,
                                                         NFSETransmitir.DataEmissao.Minute,
                                                         NFSETransmitir.DataEmissao.Second),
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

        /// <summary>
        /// Length alone chooses the document type: more than 11 characters becomes Cnpj (a 14-digit
        /// value), otherwise Cpf (11 digits). Every character counts toward the length, including
        /// any punctuation. Convert.ToInt32 turns a null CEP into 0 and throws FormatException for
        /// text with non-digits such as a hyphen.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador =
                    new tcIdentificacaoTomador
                    {
                        CpfCnpj =
                            new tcCpfCnpj
                            {
                                Item = NFSETransmitir.Tomador.CPFCNPJ,
                                ItemElementName =
                                    NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                                        ? ItemChoiceType.Cnpj
                                        : ItemChoiceType.Cpf
                            }
                    },
                Endereco =
                        new tcEndereco
                        {
                            Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                            Numero = NFSETransmitir.Tomador.Endereco.Numero,
                            Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                            Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                            CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                            Uf = NFSETransmitir.Tomador.Endereco.UF
                        },
                Contato =
                        new tcContato
                        {
                            Telefone =  NFSETransmitir.Tomador.Telefone,
                            Email = NFSETransmitir.Tomador.Email
                        }
            };
        }

        /// <summary>
        /// Sends the same provider identity as the batch header.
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
        /// The municipality code comes from the provider, not the service, and all amounts are
        /// copied as given, with no calculation here.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores =
                        new tcValores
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
        /// A dictionary input is returned as is, so output already built by GetReturnTrasmitir
        /// passes through without reparsing. Otherwise, error lists become code-keyed messages,
        /// success replies set Xml and return an empty dictionary, and unrecognised replies return
        /// an empty dictionary with Xml unchanged.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>)webMethodReturn;
            var mensagemRetorno = new Dictionary<string, string>();

            var item = GetItens(webMethodReturn.ToString());

            if (item is ListaMensagemRetorno)
            {
                foreach (var tcMensagemRetorno in ((ListaMensagemRetorno)item).MensagemRetorno.ToList())
                    mensagemRetorno[tcMensagemRetorno.Codigo] = (mensagemRetorno.TryGetValue(tcMensagemRetorno.Codigo, out var anterior) ? anterior + Environment.NewLine : "") +
                                        string.Format("{0}{2}Correção: {1}", tcMensagemRetorno.Mensagem,
                                                      tcMensagemRetorno.Correcao, Environment.NewLine);
            }
            else if (item is ConsultarLoteRpsRespostaListaNfse || item is tcCancelamentoNfse)
            {
                // Keeps the raw reply text so GetNFSERetorno can return it in its Xml field.
                Xml = webMethodReturn.ToString();
            }
            else if (item is tcConfirmacaoCancelamento)
            {
                Xml = webMethodReturn.ToString();
            }
            return mensagemRetorno;
        }

        /// <summary>
        /// Picks the reply type by searching the text for root names, in this order; anything that
        /// matches neither name is parsed as a cancellation reply. For send replies, the first
        /// ListaMensagemRetorno among the items is returned, or null when there is none.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta") || xmlWebMethodReturn.Contains("EnviarLoteRpsSincronoResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).Items.OfType<ListaMensagemRetorno>().FirstOrDefault();
            return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        #endregion

        #region overrides

        /// <summary>
        /// Any environment other than Producao gets the homologation endpoint.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                       ? "https://VERIFICARURL-Producao"
                       : "https://VerificarURL-Homologacao";
        }

        /// <summary>
        /// The base class calls these web method names for send, query and cancel.
        /// </summary>
        protected override void InitializeParameters()
        {
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// If building the messages throws, only the raw reply is returned in Xml. Protocolo is
        /// empty when NFSETransmitir was never set, as happens in a cancel-only flow.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir!=null?NFSETransmitir.Protocolo:"",
                    Xml = Xml
                };
            }
            catch
            {
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }

        /// <summary>
        /// A protocol means the batch was accepted, so the raw reply is passed on unchanged;
        /// otherwise the reply is turned into its error messages.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = GetProtocolo(webMethodReturn);
            if (string.IsNullOrEmpty(protocolo))
                return GetMensagensRetorno(webMethodReturn);
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Writing into NFSETransmitir lets GetConsultarLoteRpsEnvio and GetNFSERetorno read the
        /// provider and protocol. This overwrites whatever an earlier transmission left there.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        /// <summary>
        /// The send call takes a single argument: the signed batch XML string.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        #endregion
    }
}
