/*
 * Builds the signed XML requests that send a single-RPS lot, look up a lot by protocol and cancel
 * an issued service note for this municipality's web service, and turns the service's replies back
 * into messages. The base class supplies the certificate, the environment, the shared
 * NFSETransmitir data and the Xml field; the overrides here supply the method names, the endpoint
 * and the parameter arrays. Each parameter array holds the fixed header first and the request XML
 * second. Transmission records the returned protocol on NFSETransmitir. Consultation fills that
 * same object, so replies are reported the same way whichever call came first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSantana.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSantana
{
    /// <summary>
    /// Every request below is built from the shared NFSETransmitir, except cancellation, which
    /// reads only the NFSECancelar it is given.
    /// </summary>
    internal sealed class NotaSantana : _NFSE.Resources.Class.Abstract.NotaEletronicaServico
    {

        #region Construtores

        public NotaSantana(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Construtores

        #region Métodos

        /// <summary>
        /// The lot always carries exactly one RPS, so QuantidadeRps is fixed at 1 and the lot
        /// number reuses the note number.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var RecepcionarLoteRpsEnvio =
                new EnviarLoteRpsEnvio
                {
                    LoteRps = new tcLoteRps
                    {
                        Id = "lote",
                        versao = "2.01",
                        QuantidadeRps = 1,
                        NumeroLote = NFSETransmitir.Numero,
                        CpfCnpj = new tcCpfCnpj
                        {
                            Item = NFSETransmitir.Prestador.CPFCNPJ
                        },
                        InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                        ListaRps = GetListaRps()
                    }
                };


            // Specified flags must be set before signing, because the signature covers the
            // serialized content and changing it afterwards would invalidate it.
            SetSpecifiedProperty(RecepcionarLoteRpsEnvio);
            // The signature points at the lot through its Id "lote", so that Id and the signed
            // reference have to stay identical.
            RecepcionarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(RecepcionarLoteRpsEnvio, RecepcionarLoteRpsEnvio.LoteRps.Id, Certificado);
            // The result is stored in the shared Xml field as well as returned, so a later
            // GetNFSERetorno can report the XML that was sent.
            Xml = GetXml(
                RecepcionarLoteRpsEnvio,
                Properties.Resources.Santana_nfse,
                Properties.Resources.Santana_xmldsig_core_schema20020212
            );
            return Xml;
        }

        /// <summary>
        /// Assembles the single declaration. Its RPS, service, provider and customer parts each
        /// come from a dedicated helper.
        /// </summary>
        private tcLoteRpsListaRps GetListaRps()
        {
            return new tcLoteRpsListaRps
            {
                Rps = new tcDeclaracaoPrestacaoServico
                {
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
                    {
                        Rps = GetRps(),
                        Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        /// <summary>
        /// Customer data is read only from NFSETransmitir.Tomador, so Tomador and its Endereco must
        /// be set or these helpers fail on null.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = GetIdentificacaoTomador(),
                Endereco = GetEndereco(),
                Contato = GetContato()
            };
        }

        private tcContato GetContato()
        {
            return new tcContato
            {
                Telefone = NFSETransmitir.Tomador.Telefone,
                Email = NFSETransmitir.Tomador.Email
            };
        }

        private tcEndereco GetEndereco()
        {
            return new tcEndereco
            {
                Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                Numero = NFSETransmitir.Tomador.Endereco.Numero,
                Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                Uf = NFSETransmitir.Tomador.Endereco.UF
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            return new tcIdentificacaoTomador
            {
                InscricaoMunicipal = NFSETransmitir.Tomador.IM,
                CpfCnpj = new tcCpfCnpj
                {
                    Item = NFSETransmitir.Tomador.CPFCNPJ
                }
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = new tcCpfCnpj
                {
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcInfRps GetRps()
        {
            // The Id is the concatenation of "rps", the number and the series, e.g. number 12 and
            // series A give "rps12A".
            return new tcInfRps
            {
                Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                IdentificacaoRps = GetIdentificacaoRps(),
                Status = (sbyte)NFSETransmitir.Status
            };
        }

        /// <summary>
        /// Tipo is always 1 for every RPS built here.
        /// </summary>
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                Valores = GetTcValoresDeclaracaoServico(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ResponsavelRetencao = (sbyte)1,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber().SetZerosEsquerda(4),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                ExigibilidadeISS = (sbyte)NFSETransmitir.NaturezaOperacao,
                MunicipioIncidencia = NFSETransmitir.Prestador.CodigoMunicipio,
            };

        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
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
                Aliquota = NFSETransmitir.Servico.Aliquota
            };
        }

        /// <summary>
        /// Reads the synchronous send reply and copies its protocol onto NFSETransmitir. When the
        /// reply is null, the protocol already stored there is returned unchanged.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var enviarLoteRpsSincronoResposta = XmlUtils.Deserializar<EnviarLoteRpsSincronoResposta>(webMethodReturn.ToString());
                    NFSETransmitir.Protocolo = enviarLoteRpsSincronoResposta.Protocolo;
                }
                
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any deserialization failure is rethrown with the raw reply text as the exception
                // message, so the caller sees what the service actually returned.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// The lookup request is neither signed nor given schema resources, unlike the send and
        /// cancel requests.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(
                new ConsultarLoteRpsEnvio
                {
                    Prestador = new tcIdentificacaoPrestador
                    {
                        CpfCnpj = new tcCpfCnpj
                        {
                            Item = NFSETransmitir.Prestador.CPFCNPJ
                        },
                        InscricaoMunicipal = NFSETransmitir.Prestador.IM
                    },
                    Protocolo = protocolo
                }
            );
        }

        /// <summary>
        /// A reply that is already a dictionary is passed through as it is. This covers the
        /// dictionary that GetReturnTrasmitir produces when no protocol came back.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>)webMethodReturn;

            var dicionario = new Dictionary<string, string>();            

            var itens = GetItens(webMethodReturn.ToString());
            // Only an error list yields entries. Lot results and cancellation replies leave the
            // dictionary empty and instead replace the shared Xml with the raw reply.
            if (itens is ListaMensagemRetorno)
            {
                // Messages with a repeated code are joined under the same key.
                foreach (var item in ((ListaMensagemRetorno)itens).MensagemRetorno.ToList())
                    dicionario[item.Codigo] = (dicionario.TryGetValue(item.Codigo, out var anterior) ? anterior + Environment.NewLine : "") + string.Format("{0}{2}Correção: {1}", item.Mensagem, item.Correcao, Environment.NewLine);
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcCancelamentoNfse)
            {
                Xml = webMethodReturn.ToString();
            }
            else if(itens is CancelarNfseResposta)
            {
                Xml = webMethodReturn.ToString();
            }

            return dicionario;
        }

        /// <summary>
        /// The root is chosen by substring tests in a fixed order. Any text that contains neither
        /// consultation nor send reply names is treated as a cancellation reply, so an unexpected
        /// document fails inside that deserialization.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if(xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else if(xmlWebMethodReturn.Contains("EnviarLoteRpsSincronoResposta"))
                return XmlUtils.Deserializar<EnviarLoteRpsSincronoResposta>(xmlWebMethodReturn).Item;
            else
                return XmlUtils.Deserializar<CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        /// <summary>
        /// Builds a signed cancellation. Its reason code is always 1, and the note is identified by
        /// the provider's CPF/CNPJ, municipal registration, municipality and the note number.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarnfseenvio = new CancelarNfseEnvio
                {
                    Pedido = new tcPedidoCancelamento
                    {
                        InfPedidoCancelamento = new tcInfPedidoCancelamento
                        {
                            Id = "cancel",
                            CodigoCancelamento = 1,
                            IdentificacaoNfse = new tcIdentificacaoNfse
                            {
                                CpfCnpj = new tcCpfCnpj
                                {
                                    Item = dados.Prestador.CPFCNPJ
                                },
                                InscricaoMunicipal = dados.Prestador.IM,
                                CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                                Numero = dados.Numero
                            }
                        }
                    }
                };

            SetSpecifiedProperty(cancelarnfseenvio);
            // Here the signature is attached to the Pedido element and references the Id "cancel",
            // not the whole envelope as in the send request.
            cancelarnfseenvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarnfseenvio.Pedido, cancelarnfseenvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return GetXml(cancelarnfseenvio);
        }

        /// <summary>
        /// Every web method call passes this fixed header with version 1.00 as its first argument.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            return "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"1.00\"></cabecalho>";
        }

        #endregion Métodos

        #region NotaEletronicaBase<X509Certificate2> Members

        protected override string GetWsdl()
        {
            // Only Ambiente.Producao selects the production endpoint; every other environment gets
            // the alternate address.
            return (Ambiente == Ambiente.Producao)
                       ? "http://webservice.prefeitura.santana.ap.link3.com.br:2387/nfseWebService?wsdl"
                       : "https://VerificarURL-Homologacao";
        }

        /// <summary>
        /// These names pick which web service operation each base-class action calls.
        /// </summary>
        protected override void InitializeParameters()
        {
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// NFSETransmitir can be null when a cancellation is the first call, in which case the
        /// protocol is reported as empty.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                // When the reply cannot be turned into messages, only the raw text is returned,
                // with no messages or protocol.
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }

        /// <summary>
        /// A reply with a protocol is handed back untouched. Without one, the reply is converted
        /// into its error messages instead.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var protocolo = GetProtocolo(webMethodReturn);
            if (string.IsNullOrEmpty(protocolo))
                return GetMensagensRetorno(webMethodReturn);
            else
                return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetnfseCabecMsg(), GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Creating the object here lets GetConsultarLoteRpsEnvio read the provider and lets
            // GetNFSERetorno report the protocol when no transmission came first.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            return new object[] { GetnfseCabecMsg(), GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetnfseCabecMsg(), GetXmlEnviarLoteRpsEnvio() };
        }        

        #endregion NotaEletronicaBase<X509Certificate2> Members
    }
}
