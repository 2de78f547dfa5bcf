/*
 * Builds, signs and sends NFS-e requests for one municipal ISS web service, and turns its replies
 * into NFSERetorno objects. The base class calls the overridden members. InitializeParameters and
 * GetWsdl choose the service and its operations. The GetWebMethodParams* methods return a fixed
 * header string plus a request payload, which is built as typed objects from NFSETransmitir or the
 * cancel data and then serialized by GetXml. After transmission, GetReturnTrasmitir may chain a
 * consultation call. GetNFSERetorno then pulls the coded messages out of whichever reply came
 * last. NFSETransmitir is state shared by every builder, so it must be set before transmission,
 * while consultation fills it on demand.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoJosePinhais.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoJosePinhais
{
    /// <summary>
    /// Each request is built for exactly one RPS, taken from the inherited NFSETransmitir.
    /// </summary>
    internal sealed class NotaSaoJosePinhais : NotaEletronicaServico
    {
        public NotaSaoJosePinhais(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Every operation sends this as its first argument. It is a namespaced header element that
        /// declares data version 3.
        /// </summary>
        private String GetCabecalho()
        {
            return "<ns2:cabecalho xmlns:ns2=\"http://nfe.sjp.pr.gov.br/cabecalho_v03.xsd\" versao=\"3\"><versaoDados>3</versaoDados></ns2:cabecalho>";
        }

        /// <summary>
        /// Produces the signed lot payload for transmission. QuantidadeRps is fixed at 1 to match
        /// the single entry from GetListaRps. The lot number is the RPS number.
        /// </summary>
        private String GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before signing, so the signature covers the object as it will be serialized;
            // changing the object after GetSignature would leave the signature out of step with
            // the XML.
            SetSpecifiedProperty(enviarLoteRpsEnvio);

            // The signature refers to the lot through its Id, "lote", so that Id and the one
            // passed here must stay identical.
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(
                enviarLoteRpsEnvio,
                enviarLoteRpsEnvio.LoteRps.Id,
                Certificado);

            // The XML declaration is stripped so the returned string starts directly at the root
            // element.
            return GetXml(enviarLoteRpsEnvio, GetSchemas()).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        /// <summary>
        /// Three embedded schemas (lot request, types, xmldsig) are handed to GetXml with the
        /// transmit and cancel payloads.
        /// </summary>
        private String[] GetSchemas()
        {
            return new[]
            {
                Properties.Resources.Sao_Jose_Pinhais_Enviar_lote_rps_envio_v03,
                Properties.Resources.Sao_Jose_Pinhais_tipos_v03,
                Properties.Resources.Sao_Jose_Pinhais_xmldsig_core_schema20020212_v03
            };
        }

        /// <summary>
        /// Every field is read from NFSETransmitir, which must be non-null and have Prestador,
        /// Servico, Tomador and Obra filled in.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new[]
            {
                new tcRps
                {
                    // The Id joins the literal prefix, the number and the series; for number 15
                    // and series "A" it is "rps15A". Tipo is always 1.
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
                        NaturezaOperacao = (sbyte)((int)NFSETransmitir.NaturezaOperacao + 1),
                        OptanteSimplesNacional = (sbyte)(int)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)(int)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = GetRegimeEspecialTributacao(),
                        Status = (sbyte)(int)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador(),
                        ConstrucaoCivil = GetConstrucaoCivil()
                    }
                }
            };
        }

        /// <summary>
        /// Obra is read without a null check, so a null Obra throws here.
        /// </summary>
        private tcDadosConstrucaoCivil GetConstrucaoCivil()
        {
            return new tcDadosConstrucaoCivil
            {
                CodigoObra = NFSETransmitir.Obra.Codigo,
                Art = NFSETransmitir.Obra.CodigoART
            };
        }

        /// <summary>
        /// Translates the internal enum to the service codes 1 to 4. Any other value, including one
        /// with no listed case, falls back to 1, the same code as Microempresa.
        /// </summary>
        private sbyte GetRegimeEspecialTributacao()
        {
            switch (NFSETransmitir.RegimeEspecialTributacao)
            {
                case RegimeEspecialTributacao.Microempresa: return 1;
                case RegimeEspecialTributacao.Estimativa: return 2;
                case RegimeEspecialTributacao.Sociedade: return 3;
                case RegimeEspecialTributacao.Cooperativa: return 4;
                default: return 1;
            }
        }

        /// <summary>
        /// CodigoTributacaoMunicipio is parsed with Convert.ToInt32, so a non-numeric code throws.
        /// Aliquota is divided by 100 before sending.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = Convert.ToInt32(NFSETransmitir.Servico.CodigoTributacaoMunicipio),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)(int)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    Aliquota = NFSETransmitir.Servico.Aliquota / 100,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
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
        /// Tomador, its Endereco, CPFCNPJ and CEP must all be non-null; CEP must also be numeric,
        /// since Convert.ToInt32 parses it.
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
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                            ? ItemChoiceType.Cnpj
                            : ItemChoiceType.Cpf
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
        /// Builds the cancellation request from the given data alone, not from NFSETransmitir. The
        /// cancellation code is the numeric value of the TipoCancelamento enum, written as text.
        /// </summary>
        private String GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        }
                    }
                }
            };

            // Serialized with the same schema set as transmission and stripped of the XML
            // declaration in the same way.
            return GetXml(cancelarEnvio, GetSchemas()).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        /// <summary>
        /// Returns a map from message code to message text.
        /// </summary>
        private Dictionary<String, String> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<String, String>();
            // The ns1: and ns2: prefixes are removed from the raw reply before parsing, so the
            // XPath lookups by plain element name can match.
            var elements = XDocumentUtils.ToXDocument(webMethodReturn.ToString().Replace("ns1:", "").Replace("ns2:", ""))
                .Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            foreach (var element in elements)
            {
                // A Correcao value, when present, is added after the message on a new line. Two
                // messages with the same Codigo make Dictionary.Add throw.
                mensagens.Add(
                    XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Codigo")),
                    XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Mensagem")) +
                    XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Correcao"), value => "\r\nCorreção: " + value));
            }

            // If the reply holds no MensagemRetorno elements, the raw reply is kept in Xml.
            if (!mensagens.Any())
                Xml = webMethodReturn.ToString();

            return mensagens;
        }

        /// <summary>
        /// Consultation payload: the provider identity and the protocol. No schemas are passed, and
        /// the XML declaration is not removed here.
        /// </summary>
        private String GetConsultarLoteRpsEnvio(String protocolo)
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

            return GetXml(consultarLoteRpsEnvio, new String[0]);
        }

        /// <summary>
        /// Names the operations that the base class calls on the service.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "nfse";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRpsV3";
            ConsultarWebServiceMethodName = "ConsultarLoteRpsV3";
            CancelarWebServiceMethodName = "CancelarNfseV3";
        }

        /// <summary>
        /// The Ambiente passed to the constructor chooses between the production endpoint and the
        /// homologation endpoint.
        /// </summary>
        protected override String GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                ? "https://nfe.sjp.pr.gov.br/servicos/issOnline2/ws/index.php?wsdl"
                : "https://nfe.sjp.pr.gov.br/servicos/issOnline2/homologacao/ws/index.php?wsdl";
        }

        /// <summary>
        /// The lot reply is deserialized, and its third item is treated as the protocol.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            var retorno = XmlUtils.Deserializar<EnviarLoteRpsResposta>(webMethodReturn.ToString());

            // When that protocol is present, the lot is consulted at once. The consultation reply
            // then replaces the transmission reply, so GetNFSERetorno parses the consultation
            // result.
            if (retorno.Items.Length > 1 && !string.IsNullOrWhiteSpace(retorno.Items[2].ToString()))
            {
                var nfseConsultar = new NFSEConsultar();

                nfseConsultar.Prestador = NFSETransmitir.Prestador;
                nfseConsultar.Protocolo = retorno.Items[2].ToString();

                webMethodReturn = GetWebService().ExecuteMethod<object>(
                    ConsultarWebServiceMethodName,
                    GetWebMethodParamsConsultar(nfseConsultar));
            }

            return webMethodReturn;
        }

        /// <summary>
        /// The header comes first, then the signed lot.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetCabecalho(), GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// Creates NFSETransmitir if needed and stores the protocol and provider in it.
        /// GetConsultarLoteRpsEnvio reads the provider, and GetNFSERetorno reads the protocol.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[] { GetCabecalho(), GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetCabecalho(), GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Any exception while reading the messages, such as unparsable XML or a repeated code,
        /// falls to the catch. The result then carries only the raw XML, with no messages or
        /// protocol.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }
    }
}
