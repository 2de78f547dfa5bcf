/*
 * Builds, signs and sends NFS-e lot submission, lot query and cancellation requests to a municipal
 * web service, and turns its replies into an NFSERetorno. The GetWebMethodParams overrides produce
 * the request XML from NFSETransmitir or from the data passed in, GetWsdl and InitializeParameters
 * supply the endpoint and method names, and GetReturnTrasmitir and GetNFSERetorno process replies.
 * When a submission returns a protocol, it is stored in NFSETransmitir.Protocolo and a
 * ConsultarLoteRps call is made with it straight away. The inherited Xml field is shared state:
 * the submission builder and reply parsing write it, and GetNFSERetorno reads it.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller
{
    /// <summary>
    /// Relies on the inherited NFSETransmitir, Certificado, Xml, Ambiente and ConfiguracaoNFSe
    /// members, all read or written by the methods below.
    /// </summary>
    internal sealed class NotaDbSeller : NotaEletronicaServico
    {
        #region Construtores

        /// <summary>
        /// Construtor Principal
        /// </summary>
        /// <param name="certificado">Certificado Digital a ser utilizado na transmissão</param>
        /// <param name="ambiente">Informa se a Nota deve ser transmitida com o CNPJ e Inscrição Municipal dos servidores da Receita Estadual. Escolha <para>Homologacao</para> para testar seu XML antes de <para>Producao</para>.</param>
        /// <param name="NFSEConfiguracao">Configuraçðes que serðo empregadas na formaçao e transmissao da NFSe</param>
        public NotaDbSeller(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        #endregion Construtores

        #region Métodos

        /// <summary>
        /// <para>01 - Enviar Lote De RPS</para>
        /// Método de montagem do Xml do documento eletrônico
        /// </summary>
        /// <returns>Xml do documento eletrônico</returns>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            // The lot always carries exactly one RPS, matching QuantidadeRps = 1. The fixed id
            // "lote" is the reference the lot signature below points to.
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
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

            // Runs before both signatures, so whatever it changes on the object tree is part of
            // the signed content.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The RPS is signed first, referencing its InfRps id. The lot signature on the next
            // line is computed afterwards over the whole request, so it covers the RPS together
            // with its Signature. Swapping the two lines would sign a lot whose RPS has no
            // signature yet.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);
            // Serialized against the two embedded schemas. The result is kept in the shared Xml
            // field as well as returned.
            Xml = GetXml(enviarLoteRpsEnvio, new[] { Properties.Resources.DbSeller_nfse, Properties.Resources.DbSeller_xmldsig_core_schema20020212 });
            return Xml;
        }

        /// <summary>
        /// <para>03 - Consultar Situação Lote de RPS</para>
        /// Método de montagem do Xml do documento eletrônico
        /// </summary>
        /// <returns>Xml do documento eletrônico</returns>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            // Unsigned query by protocol, identifying the provider from NFSETransmitir.Prestador.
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
        /// <para>04 - Consultar Lote de RPS</para>
        /// 
        /// Método de montagem do Xml do documento eletrônico
        /// </summary>
        /// <returns>Xml do documento eletrônico</returns>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            // Used both for the automatic query after a submission and by
            // GetWebMethodParamsConsultar, which fills NFSETransmitir.Prestador first so this read
            // succeeds.
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo,
            });
        }

        /// <summary>
        /// <para>05 - Cancelar NFS-e</para>
        /// 
        /// Método de montagem do Xml do documento eletrônico
        /// </summary>
        /// <returns>Xml do documento eletrônico</returns>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // Identifies the note only from the dados argument, not from NFSETransmitir. The id is
            // fixed as "cancel", and CodigoCancelamento is always the string "2".
            var cancelarNfse = new CancelarNfse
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
            // The request is serialized twice: once to sign the whole document with an empty
            // reference id, then again so the signature text can be spliced in as a string.
            // Replace puts it just before the closing Pedido tag, making it Pedido's last child;
            // this works only if the serializer writes that tag exactly as "</Pedido>".
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(GetXml(cancelarNfse)), "", Certificado);

            return GetXml(cancelarNfse).Replace("</Pedido>", signature + "</Pedido>");
        }

        /// <summary>
        /// Método que retorna o protocolo
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // A null reply, or one containing an ErroWebServiceResposta, skips parsing. The
                // method then returns whatever protocol NFSETransmitir already held, which may be
                // empty.
                if (webMethodReturn != null && !webMethodReturn.ToString().Contains("ErroWebServiceResposta"))
                {
                    var enviarLoteRpsResposta = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

                    // The protocol is taken only when the reply has no return messages. Any
                    // message leaves the stored protocol unchanged.
                    if (enviarLoteRpsResposta.ListaMensagemRetorno.MensagemRetorno.Count == 0) NFSETransmitir.Protocolo = enviarLoteRpsResposta.Protocolo;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure, such as a reply that does not deserialize, is rethrown as a plain
                // Exception whose message is the raw reply text.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Returns a one-element array. GetXmlEnviarLoteRpsEnvio indexes it at [0] for signing.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new[]
            {
                new tcRps()
                {
                    // The id joins "rps", then Numero, then Serie, the reverse of the order used
                    // for NumeroLote. IdentificacaoRps.Tipo is always 1. DataEmissao is rebuilt
                    // from its components, which drops fractions of a second and gives a DateTime
                    // with Kind Unspecified.
                    InfRps = new tcInfRps()
                    {
                        id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        IdentificacaoRps = new tcIdentificacaoRps()
                        {
                            Numero = NFSETransmitir.Numero,
                            Serie = NFSETransmitir.Serie,
                            Tipo = 1
                        },
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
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
        /// The document kind depends only on length: more than 11 characters is sent as Cnpj, 11 or
        /// fewer as Cpf. For example, a 14-digit value goes as Cnpj and an 11-digit value as Cpf.
        /// Convert.ToInt32 on CEP drops leading zeros ("01310100" becomes 1310100), returns 0 for
        /// null and throws on non-digit text such as a hyphen.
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
        /// Same provider identification that the query builders create inline.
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
        /// ValorIssRetido is sent only when IssRetido is Confirmacao.Sim; otherwise 0 goes out
        /// whatever the stored value is. CodigoCnae is sent as text.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae.ToString(),
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorIssRetido = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? NFSETransmitir.Servico.ValorIssRetido : 0,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };
        }

        /// <summary>
        /// Método de obtenção das mensagens de retorno do Web Service
        /// </summary>
        /// <returns>Lista de Mensagens de Retorno</returns>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // Messages are keyed by return code. An empty dictionary means the reply carried no
            // messages of a recognised kind.
            var mensagemRetorno = new Dictionary<string, string>();

            // GetItens chooses the reply type by substring, so the branches below depend on its
            // choice.
            var itens = GetItens(webMethodReturn.ToString());
            if (itens is ListaMensagemRetorno)
            {
                // Each entry is "Mensagem", a newline, then "Correção: " and Correcao. Repeated
                // codes are merged rather than rejected.
                foreach (var listaItens in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                    AdicionarMensagem(mensagemRetorno,
                        listaItens.Codigo,
                        string.Format("{0}{2}Correção: {1}", 
                            listaItens.Mensagem,
                            listaItens.Correcao,
                            Environment.NewLine));
            }
            else if (itens is ErroWebServiceResposta)
                mensagemRetorno.Add(((ErroWebServiceResposta)itens).CodigoErro, ((ErroWebServiceResposta)itens).MensagemErro);
            else if (itens is CancelarNfseResposta)
            {
                foreach (var listaItens in ((CancelarNfseResposta)itens).ListaMensagemRetorno.MensagemRetorno)
                    AdicionarMensagem(mensagemRetorno,
                        listaItens.Codigo,
                        string.Format("{0}{2}Correção: {1}",
                            listaItens.Mensagem,
                            listaItens.Correcao,
                            Environment.NewLine));
            }

            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse) Xml = webMethodReturn.ToString();

            return mensagemRetorno;
        }

        private static void AdicionarMensagem(Dictionary<string, string> mensagens, string codigo, string texto)
        {
            // Joins texts that share a code. For example, with "E1" already mapped to "A", adding
            // "B" under "E1" stores "A", a newline, then "B".
            mensagens[codigo] = mensagens.TryGetValue(codigo, out var atual) ? atual + Environment.NewLine + texto : texto;
        }

        /// <param name="xmlWebMethodReturn">Xml de retorno da solicitação</param>
        private object GetItens(string xmlWebMethodReturn)
        {
            // Checks run in this order, so a reply containing several of these names is parsed by
            // the first match. Anything that matches none is deserialized as a
            // CancelarNfseResposta. A submission reply yields only its message list; a query reply
            // yields its Item, which may be a message list or the NFS-e list.
            if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta")) return XmlUtils.Deserializar<EnviarLoteRpsResposta>(xmlWebMethodReturn).ListaMensagemRetorno;
            else if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta")) return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if (xmlWebMethodReturn.Contains("ErroWebServiceResposta")) return XmlUtils.Deserializar<ErroWebServiceResposta>(xmlWebMethodReturn);
            else return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn);
        }

        #endregion Métodos

        #region Sobrescritas

        protected override string GetWsdl()
        {
            // A configured EnderecoWsdl takes precedence. Otherwise Producao gets the production
            // endpoint, and any other Ambiente gets the homologation endpoint.
            if (string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl))
                return Ambiente == Ambiente.Producao ? "http://nfse.alegrete.rs.gov.br/webservice/index/producao?wsdl" :
                                                       "http://nfse.alegrete.rs.gov.br:51924/webservice/index/homologacao?wsdl";
            else
                return ConfiguracaoNFSe.EnderecoWsdl;
        }

        protected override void InitializeParameters()
        {
            // Service and method names for the service calls. GetReturnTrasmitir uses the query
            // method name as its own literal.
            ServiceName = "DBSellerService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Messages are always parsed. Once a protocol exists, the raw reply itself
                // becomes Xml. Without a protocol, Xml holds whatever
                // GetMensagensRetorno or the XML builders last stored.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = string.IsNullOrEmpty(NFSETransmitir?.Protocolo) ? Xml : webMethodReturn.ToString()
                };
            }
            catch
            {
                // If parsing fails, only the raw reply is returned, with no messages or protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A failed submission or one with messages yields no protocol, so the original reply
            // is returned for its messages to be parsed. With a protocol, the lot is queried at
            // once, and that query's reply takes the submission reply's place.
            var protocolo = GetProtocolo(webMethodReturn);
            if (!string.IsNullOrEmpty(protocolo))
            {
                return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRpsEnvio(protocolo));
            }
            else
            {
                return webMethodReturn;
            }
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building this XML also stores it in Xml as a side effect.
            return new object[]
            {
                GetXmlEnviarLoteRpsEnvio()
            };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The cancellation draws everything from dados and does not touch NFSETransmitir.
            return new object[]
            {
                GetXmlCancelarNfseEnvio(dados)
            };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A query can run without a prior submission, so a fresh NFSETransmitir is created
            // when needed. Protocolo and Prestador are set before the builder runs because it
            // reads Prestador from there, and GetNFSERetorno later reads Protocolo.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[]
            {
                GetConsultarLoteRpsEnvio(dados.Protocolo)
            };
        }

        #endregion Sobrescritas
    }
}
