/*
 * Builds, signs and sends NFS-e requests for the Vitória web service, and reads its responses.
 * GetXmlEnviarLoteRpsEnvio turns the inherited NFSETransmitir data into a lot with one RPS, using
 * GetListaRps and the GetServico, GetPrestador and GetTomador helpers. It signs the RPS and then
 * the lot with Certificado. After sending, GetReturnTrasmitir takes the protocol from the reply
 * and queries the lot with ConsultarLoteRps. GetNFSERetorno turns the reply into messages, and for
 * success replies it also keeps the raw XML in the inherited Xml property.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria
{
    /// <summary>
    /// The overrides here give the base class the service name, the method names, the endpoint, the
    /// call parameters and how replies are read.
    /// </summary>
    sealed class NotaNfseVitoria : NotaEletronicaServico
    {
        /// <summary>
        /// Only passes the signing certificate and the environment to the base class; the
        /// environment later decides which endpoint GetWsdl returns.
        /// </summary>
        public NotaNfseVitoria(X509Certificate2 certificado, DocumentosEletronicos.Resources.Enums.Ambiente ambiente)
            : base(certificado, ambiente)
        { }

        void AguardarProcessamentoLote(string protocolo)
        {
        }

        /// <summary>
        /// Picks the response type by a plain text search for the root name. Any reply that does
        /// not contain "ConsultarLoteRpsResposta" is read as a cancel response.
        /// </summary>
        object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return XmlUtils.Deserializar<Resources.Class.ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
            else
                return XmlUtils.Deserializar<Resources.Class.CancelarNfseResposta>(xmlWebMethodReturn).Item;
        }

        /// <summary>
        /// Fixed SOAP header sent with ConsultarLoteRps; its version 2.01 matches the versao set on
        /// the lot.
        /// </summary>
        string GetnfseCabecMsg() => @"<cabecalho xmlns=""http://www.abrasf.org.br/nfse.xsd"" versao=""2.01""><versaoDados>2.01</versaoDados></cabecalho>";

        string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            return null;
        }

        string GetXmlEnviarLoteRpsEnvio()
        {
            // The CPF/CNPJ choice depends only on length: a 14-character CNPJ such as
            // 12345678000199 is longer than 11 and becomes Cnpj, while an 11-character CPF becomes
            // Cpf.
            var result = new EnviarLoteRpsEnvio()
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    versao = "2.01",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    CpfCnpj = new tcCpfCnpj { ItemElementName = (NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf), Item = NFSETransmitir.Prestador.CPFCNPJ },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before both signatures, so whatever it sets on result is part of the signed
            // content.
            SetSpecifiedProperty(result);
            // The RPS is signed first, using the Id of its InfDeclaracaoPrestacaoServico as the
            // reference.
            result.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(result.LoteRps.ListaRps[0], result.LoteRps.ListaRps[0].InfDeclaracaoPrestacaoServico.Id, Certificado);
            // The lot is signed after the RPS signature is attached, with reference Id "lote", so
            // the lot signature also covers the inner signature.
            result.Signature = XmlUtils.GetSignature<SignatureType>(result, result.LoteRps.Id, Certificado);

            // The two schema strings from the resources are passed together with the object to
            // GetXml.
            var xsds = new string[] { Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.BhIss_nfse, Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.BhIss_xmldsig_core_schema20020212 };
            return GetXml(result, xsds);
        }

        string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                {
                    var retorno = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());
                    // ItemsElementName and Items are parallel arrays, so the index of the
                    // Protocolo tag locates its value in Items. An index of -1 means the reply had
                    // no protocol, and the stored protocol becomes an empty string.
                    var i = Array.IndexOf(retorno.ItemsElementName, ItemsChoiceType3.Protocolo);
                    NFSETransmitir.Protocolo = i != -1 ? retorno.Items[i].ToString() : String.Empty;
                }
                // When the reply is null, the protocol already stored on NFSETransmitir is
                // returned unchanged.
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure to read the reply is raised again as a plain Exception whose message
                // is the raw reply text; the original exception is dropped.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var result = new ConsultarLoteRpsEnvio()
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        ItemElementName = (NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                        Item = NFSETransmitir.Prestador.CPFCNPJ
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };

            // The query is serialized with an empty schema list, unlike the signed lot.
            return GetXml(result, new string[0]);
        }

        /// <summary>
        /// Copies the service data field by field; ExigibilidadeIss and IssRetido are cast to sbyte
        /// to match the generated schema type.
        /// </summary>
        tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                Valores = new tcValoresDeclaracaoServico
                {
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    Aliquota = NFSETransmitir.Servico.Aliquota
                }
            };
        }

        /// <summary>
        /// Builds the same CPF/CNPJ and municipal registration identification that the lot header
        /// uses, this time for inside the RPS.
        /// </summary>
        Resources.Class.tcIdentificacaoPrestador GetPrestador()
        {
            return new Resources.Class.tcIdentificacaoPrestador
            {
                CpfCnpj = new Resources.Class.tcCpfCnpj
                {
                    ItemElementName = (NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                    Item = NFSETransmitir.Prestador.CPFCNPJ
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }


        /// <summary>
        /// CEP is converted with ToString, so its text comes from whatever type the address stores
        /// it as.
        /// </summary>
        Resources.Class.tcDadosTomador GetTomador()
        {
            return new Resources.Class.tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new Resources.Class.tcIdentificacaoTomador()
                {
                    CpfCnpj = new Resources.Class.tcCpfCnpj
                    {
                        ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                        Item = NFSETransmitir.Tomador.CPFCNPJ
                    },
                },
                Endereco = new Resources.Class.tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new Resources.Class.tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }
            };
        }

        /// <summary>
        /// Always returns exactly one RPS, which matches the QuantidadeRps = 1 on the lot; Tipo is
        /// fixed to 1.
        /// </summary>
        tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            return new tcDeclaracaoPrestacaoServico[]
            {
                new tcDeclaracaoPrestacaoServico
                {
                    // The Id joins the number and the series: with Numero 15 and Serie "A" it is
                    // "rps15A". The RPS signature refers to this Id.
                    InfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico {
                        Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                        Competencia = NFSETransmitir.DataCompetencia.Date,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador(),
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        IncentivoFiscal = (sbyte)NFSETransmitir.IncentivoFiscal,
                        Rps = new tcInfRps
                        {
                            IdentificacaoRps = new tcIdentificacaoRps
                            {
                                Numero = NFSETransmitir.Numero,
                                Serie = NFSETransmitir.Serie,
                                Tipo = 1
                            },
                            DataEmissao = NFSETransmitir.DataEmissao.Date,
                            Status = (sbyte)NFSETransmitir.Status
                        }
                    }
                }
            };
        }

        Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();
            // The reply text is deserialized into whichever type GetItens picks, and the runtime
            // type of the result selects the branch below.
            var itens = GetItens(webMethodReturn.ToString());
            if (itens is ListaMensagemRetorno)
            {
                // Each code becomes a dictionary key, and the correction text is added to the
                // message. A repeated Codigo makes Add throw, and GetNFSERetorno then falls back
                // to a result with only the XML.
                foreach (var item in (itens as ListaMensagemRetorno).MensagemRetorno.ToList()) mensagens.Add(item.Codigo, $"{item.Mensagem}\r\nCorreção: {item.Correcao}");
            }
            else if (itens is ListaMensagemRetornoLote)
            {
                // Lot-level messages have no correction text, so only the message is stored.
                foreach (var item in (itens as ListaMensagemRetornoLote).MensagemRetorno.ToList()) mensagens.Add(item.Codigo, item.Mensagem);
            }
            else if (itens is ConsultarLoteRpsRespostaListaNfse || itens is tcRetCancelamento)
            {
                // Success replies produce no messages; the raw XML is kept in Xml instead. A reply
                // of any other type leaves Xml as it was and returns an empty dictionary.
                Xml = webMethodReturn.ToString();
            }

            return mensagens;
        }

        protected override void InitializeParameters()
        {
            ServiceName = "NotaFiscalService";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Production uses the production endpoint; every other environment value uses the
        /// homologation endpoint.
        /// </summary>
        protected override string GetWsdl() => Ambiente == DocumentosEletronicos.Resources.Enums.Ambiente.Producao ? "https://wsnfse.vitoria.es.gov.br?wsdl" : "https://wsnfsehomologa.vitoria.es.gov.br?wsdl";

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // Reading the protocol also stores it on NFSETransmitir, which GetNFSERetorno later
            // reports.
            string protocolo = GetProtocolo(webMethodReturn);
            AguardarProcessamentoLote(protocolo);
            // The lot query is sent right after the protocol is read, with the fixed header and
            // the query XML as its two parameters.
            return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", new object[] { GetnfseCabecMsg(), GetConsultarLoteRpsEnvio(protocolo) });
        }

        protected override object[] GetWebMethodParamsTransmitir() => new object[] { GetXmlEnviarLoteRpsEnvio() };
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados) => new object[] { GetXmlCancelarNfseEnvio(dados) };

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
                // Any failure while reading messages, such as a duplicate code or an unexpected
                // reply, yields a result with only the raw reply text.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }
    }
}
