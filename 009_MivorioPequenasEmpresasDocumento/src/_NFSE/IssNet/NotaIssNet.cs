/*
 * Builds, signs and validates the XML requests for issuing, querying and cancelling a service
 * invoice (NFS-e) on a municipal web service, and turns the replies into an NFSERetorno. Issuing
 * serializes a one-RPS batch from NFSETransmitir, signs the RPS and then the batch, and sends it.
 * The Protocolo that comes back drives a status-polling loop and then a batch query. Querying goes
 * through the same transmit path with an NFSETransmitir that holds only the provider and protocol.
 * The shared Xml property holds the last built request and may be overwritten with raw response
 * text.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Serialization;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet
{
    internal sealed class NotaIssNet : NotaEletronicaServico
    {
        /// <summary>
        /// Read only by GetWsdl, where it picks the production endpoint; it has no effect outside
        /// production.
        /// </summary>
        private readonly MunicipioNFSe municipioNFSe;

        #region Construtores

        public NotaIssNet(X509Certificate2 certificado, Ambiente ambiente, MunicipioNFSe municipioNFSe) : base(certificado, ambiente)
        {
            this.municipioNFSe = municipioNFSe;
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Polls ConsultarSituacaoLoteRPS for at most 5 attempts while Situacao is below 3, with a
        /// 5000 ms wait before each call. A missing Situacao counts as 3, which ends the loop. The
        /// method returns the status reply only when Situacao is 3 and the reply has a
        /// ListaMensagemRetorno. Otherwise it returns null, and GetReturnTrasmitir then runs
        /// ConsultarLoteRps. Example: statuses 2, 2, 3 with no message list give 3 calls and a null
        /// result.
        /// </summary>
        private dynamic AguardarProcessamentoLote()
        {
            var i = 0;
            string retorno;
            int situacao;
            do
            {
                i++;
                retorno = ThreadUtils.WaitAndExecute(() => PrepareXmlToParse(GetWebService().ExecuteMethod<string>("ConsultarSituacaoLoteRPS", GetXmlConsultarSituacaoLoteRpsEnvio(NFSETransmitir.Protocolo))), i == 0 ? 0 : 5000);
                situacao = int.Parse(XDocumentUtils.ToXDocument(retorno).GetNodeValueNullable(XDocumentUtils.ToXPathElement("Situacao"), null) ?? "3");
            }
            while (situacao < 3 && i < 5);
            return situacao != 3 || !retorno.Contains("<ListaMensagemRetorno>") ? null : retorno;
        }

        /// <summary>
        /// The service returns the inner XML as escaped text, so &amp;lt; and &amp;gt; are turned
        /// back into tags first. XML declarations (&lt;?...?&gt;) are then removed so the text can
        /// be parsed as one document.
        /// </summary>
        public string PrepareXmlToParse(string xml)
        {
            xml = xml.Replace("&lt;", "<").Replace("&gt;", ">");

            var m = new System.Text.RegularExpressions.Regex("<\\?.*\\?>");
            return m.Replace(xml, "");
        }

        /// <summary>
        /// The batch always holds exactly one RPS (QuantidadeRps = 1, ListaRps[0]). A CPF/CNPJ
        /// longer than 11 characters is sent as Cnpj, so a 14-character value is a Cnpj and an
        /// 11-character one is a Cpf.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.NumeroLote,
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Prestador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            // The RPS is signed first, against its InfRps id. The batch signature on the next line
            // is then computed over the LoteRps that already contains it, so the batch signature
            // stays valid.
            enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);
            // Serializes the request, validating it against GetSchemas, and stores it in Xml.
            // GetNFSERetorno may later return that stored value.
            Xml = GetXml(enviarLoteRpsEnvio, GetSchemas());
            return Xml;
        }

        /// <summary>
        /// Gathers every schema of the service, including the shared complex types, simple types
        /// and XML-DSig core, for validation of each request that passes it.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[]
            {
                Properties.Resources.IssNet_servico_enviar_lote_rps_envio,
                Properties.Resources.IssNet_servico_consultar_situacao_lote_rps_envio,
                Properties.Resources.IssNet_servico_consultar_lote_rps_envio,
                Properties.Resources.IssNet_servico_cancelar_nfse_envio,
                Properties.Resources.IssNet_tipos_complexos,
                Properties.Resources.IssNet_tipos_simples,
                Properties.Resources.IssNet_xmldsig_core_schema20020212
            };
        }

        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Prestador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            }, GetSchemas());
        }

        /// <summary>
        /// The id "cancel" must match the reference that PrepareXMLCancelamento signs. The
        /// cancellation code is the numeric value of the TipoCancelamento enum. Outside production
        /// the municipality code is fixed at 999.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = Ambiente == Ambiente.Producao ? dados.Prestador.CodigoMunicipio : 999
                        }
                    }
                }
            };
            return PrepareXMLCancelamento(cancelarNfseEnvio);
        }

        /// <summary>
        /// The cancellation elements are prefixed with tc: by plain text replacement, and the
        /// default namespace is rebound to that prefix. This runs before signing so the signature
        /// covers the final text.
        /// </summary>
        private string PrepareXMLCancelamento(CancelarNfseEnvio cancelarNfseEnvio)
        {
            var xml = XmlUtils.Serializar(cancelarNfseEnvio)
                .Replace("InfPedidoCancelamento", "tc:InfPedidoCancelamento")
                .Replace("xmlns=\"http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd\"", "xmlns:tc=\"http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd\"")
                .Replace("IdentificacaoNfse", "tc:IdentificacaoNfse")
                .Replace("Numero", "tc:Numero")
                .Replace("Cnpj", "tc:Cnpj")
                .Replace("InscricaoMunicipal", "tc:InscricaoMunicipal")
                .Replace("CodigoMunicipio", "tc:CodigoMunicipio")
                .Replace("CodigoCancelamento", "tc:CodigoCancelamento");
            // The signature is computed over the element with id "cancel" and inserted just before
            // </Pedido>. The result is validated against the full schema set only after the
            // signature is in place.
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xml), "cancel", Certificado);
            xml = xml.Replace("</Pedido>", signature + "</Pedido>");
            XmlUtils.ValidadeSchema(xml, GetSchemas());
            return xml;
        }

        /// <summary>
        /// Reads the provider from NFSETransmitir, so NFSETransmitir.Prestador must be set before
        /// this is called. GetWebMethodParamsConsultar ensures this.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            return GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Prestador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });
        }

        /// <summary>
        /// Maps the regime to the codes 1–4 that the service uses. Any other value, including an
        /// unset one, falls back to 1, the same as Microempresa.
        /// </summary>
        private sbyte GetRegimeEspecialTributacao()
        {
            switch (NFSETransmitir.RegimeEspecialTributacao)
            {
                case RegimeEspecialTributacao.Microempresa:
                    return 1;
                case RegimeEspecialTributacao.Estimativa:
                    return 2;
                case RegimeEspecialTributacao.Sociedade:
                    return 3;
                case RegimeEspecialTributacao.Cooperativa:
                    return 4;
                default:
                    return 1;
            }
        }

        /// <summary>
        /// The RPS number and its id both come from NumeroLote. For example, lot 42 gives id
        /// "rps42" and Numero 42. Tipo is always 1.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            return new[]
            {
                new tcRps
                {
                    InfRps = new tcInfRps
                    {
                        id = "rps" + NFSETransmitir.NumeroLote,
                        IdentificacaoRps = new tcIdentificacaoRps
                        {
                            Numero = NFSETransmitir.NumeroLote,
                            Serie = NFSETransmitir.Serie,
                            Tipo = 1
                        },
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = GetRegimeEspecialTributacao(),
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };
        }

        /// <summary>
        /// Convert.ToInt32 on the CEP requires a digits-only string. A value with a hyphen makes it
        /// throw a FormatException.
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
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                    },
                    InscricaoMunicipal = NFSETransmitir.Tomador.IM,
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    Cidade = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Estado = NFSETransmitir.Tomador.Endereco.UF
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
                CpfCnpj = new tcCpfCnpj
                {
                    Item = NFSETransmitir.Prestador.CPFCNPJ,
                    ItemElementName = NFSETransmitir.Prestador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                },
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// In production the place of service is the customer's municipality when the operation is
        /// taxed outside the municipality, and the provider's in every other case. Outside
        /// production it is 999.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                MunicipioPrestacaoServico = Ambiente == Ambiente.Producao ? NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio ? NFSETransmitir.Tomador.Endereco.CodigoMunicipio : NFSETransmitir.Prestador.CodigoMunicipio : 999,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorIss = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? decimal.Zero : NFSETransmitir.Servico.ValorIss,
                    ValorIssRetido = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? NFSETransmitir.Servico.ValorIss : decimal.Zero,
                    Aliquota = NFSETransmitir.Servico.Aliquota * 100,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };
        }

        /// <summary>
        /// Each MensagemRetorno becomes one entry keyed by Codigo. Its value is Mensagem, plus a
        /// "Correção:" line when Correcao is present. Two messages with the same Codigo make
        /// ToDictionary throw.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = XDocumentUtils.ToXDocument(webMethodReturn).XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true)).ToDictionary(k => k.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo"), null, false), v => v.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem"), null, false) + v.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao"), value => ("\r\nCorreção: " + value), false));
            // When the reply has no messages, Xml is replaced by the reply text. GetNFSERetorno
            // relies on this side effect.
            if (!mensagens.Any())
                Xml = webMethodReturn.ToString();
            return mensagens;
        }

        #endregion

        #region Métodos de NotaEletronicaServico

        /// <summary>
        /// These names are the web methods that the base class calls for transmit, cancel and query
        /// on the "Servicos" service.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "Servicos";
            TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
        }

        /// <summary>
        /// Production picks a municipality-specific endpoint or the general production one. Every
        /// non-production environment uses the test endpoint, whatever the municipality.
        /// </summary>
        protected override string GetWsdl()
        {
            if (Ambiente == Ambiente.Producao)
            {
                switch (municipioNFSe)
                {
                    case MunicipioNFSe.CruzAltaRS:
                        return "http://www.issnetonline.com.br/webserviceabrasf/cruzalta/servicos.asmx?wsdl";
                    case MunicipioNFSe.CuiabaMT:
                        return "http://www.issnetonline.com.br/webserviceabrasf/cuiaba/servicos.asmx?wsdl";
                    case MunicipioNFSe.DuqueCaxiasRJ:
                        return "http://www.issnetonline.com.br/webserviceabrasf/duquedecaxias/servicos.asmx?wsdl";
                    default:
                        return "http://www.issnetonline.com.br/webserviceabrasf/producao/servicos.asmx?wsdl";
                }
            }
            return "http://www.issnetonline.com.br/webserviceabrasf/homologacao/servicos.asmx?wsdl";
        }

        /// <summary>
        /// A non-null reply sets Protocolo. A null reply leaves any Protocolo already set, such as
        /// the one from Consultar. With a protocol, the result is the error reply from
        /// AguardarProcessamentoLote, or else the ConsultarLoteRps reply. Without one, the raw
        /// reply is returned unchanged.
        /// </summary>
        protected override dynamic GetReturnTrasmitir(dynamic webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                NFSETransmitir.Protocolo = XDocumentUtils.ToXDocument((object)webMethodReturn).GetNodeValue(XDocumentUtils.ToXPathElement("Protocolo"), null, false);
            }
            return !string.IsNullOrEmpty(NFSETransmitir.Protocolo) ? AguardarProcessamentoLote() ?? GetWebService().ExecuteMethod<dynamic>("ConsultarLoteRps", GetConsultarLoteRpsEnvio(NFSETransmitir.Protocolo)) : webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// NFSETransmitir is created if it is missing because GetConsultarLoteRpsEnvio reads
        /// Prestador from it.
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
        /// Querying sends an NFSETransmitir that holds only Prestador and Protocolo through
        /// Transmit. GetReturnTrasmitir then uses that preset Protocolo to poll and query the
        /// batch.
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            var transmitir = new NFSETransmitir
            {
                Prestador = dados.Prestador,
                Protocolo = dados.Protocolo
            };
            return Transmitir(transmitir);
        }

        /// <summary>
        /// If the reply has messages, Xml keeps the XML this instance last stored. If it has none,
        /// the first GetMensagensRetorno call has already replaced Xml with the reply, so both
        /// branches give the reply text. Any failure, such as unparsable XML or duplicate codes,
        /// falls to the catch.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(dynamic webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = !string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar || GetMensagensRetorno(webMethodReturn).Count > 0 ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                // The fallback result holds only the raw reply, with no messages or protocol.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }
        #endregion
    }
}
