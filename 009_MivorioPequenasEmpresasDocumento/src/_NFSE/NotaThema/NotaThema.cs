/*
 * Builds signed XML requests to send, query and cancel a service invoice, and wraps each one as
 * escaped text inside a SOAP body element. It also turns the web service replies into NFSERetorno
 * results. Sending flows from GetWebMethodParamsTransmitir through GetEnviarLoteRpsEnvio,
 * GetLoteRps, GetRps and GetInfRps, which read all their data from the inherited NFSETransmitir.
 * After a send reply, GetReturnTrasmitir stores the returned Protocolo in NFSETransmitir; when one
 * is found, it switches CurrentOperation to Consultar and queries the batch. GetWsdlThema picks
 * the endpoint from CurrentOperation, so CurrentOperation must be set before GetWebService is
 * called.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema
{
    /// <summary>
    /// Supplies the request bodies, endpoints and reply parsing that the NotaEletronicaServico base
    /// class calls through its overrides.
    /// </summary>
    internal sealed class NotaThema : NotaEletronicaServico
    {
        /// <summary>
        /// All three arguments go straight to the base constructor; Certificado and Ambiente used
        /// below come from there.
        /// </summary>
        public NotaThema(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao ConfiguracaoNFSe)
            : base(certificado, ambiente, ConfiguracaoNFSe) { }


        /// <summary>
        /// For a standalone query, NFSETransmitir is null, so one is built from nfseConsultar to
        /// hold the provider and protocol. After a send, NFSETransmitir already holds both and
        /// nfseConsultar is ignored, which is why AguardarProcessamentoLote can pass null. With
        /// both null, reading NFSETransmitir.Protocolo throws a NullReferenceException.
        /// </summary>
        private string GetConsultarNfseRpsEnvio(NFSEConsultar nfseConsultar)
        {

            if (NFSETransmitir == null && nfseConsultar != null)
            {
                NFSETransmitir = new NFSETransmitir();

                NFSETransmitir.Prestador.CPFCNPJ = nfseConsultar.Prestador.CPFCNPJ;
                NFSETransmitir.Prestador.IM = nfseConsultar.Prestador.IM;
                NFSETransmitir.Protocolo = nfseConsultar.Protocolo;
            }


            // The exact utf-8 XML declaration is stripped because the request is embedded inside
            // another element; a declaration written any other way stays in place.
            var xml = GetXml(
               new ConsultarLoteRpsEnvio()
               {
                   Prestador = this.GetIdentificacaoPrestador(),
                   Protocolo = NFSETransmitir.Protocolo,
               }).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            StringBuilder sb = new StringBuilder();
            sb.Append("<consultarLoteRps xmlns=\"http://server.nfse.thema.inf.br\"><xml>");
            // The request is sent as text inside the <xml> element, so its angle brackets are
            // escaped to &lt; and &gt;. Only these two characters are replaced; any other
            // character in the payload goes through exactly as GetXml produced it.
            sb.Append(xml.Replace("<", "&lt;").Replace(">", "&gt;"));
            sb.Append("</xml></consultarLoteRps>");
            xml = sb.ToString();
            return xml;
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is always 1 for the single RPS this class sends.
            return new tcIdentificacaoRps()
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        private tcIdentificacaoPrestador GetIdentificacaoPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// Cuts out the inner content of the first ListaMensagemRetorno and rewraps it in a single
        /// root so it parses as an XML document. When the tag is missing, GetValorTag returns an
        /// empty string, the root is empty, and the dictionary comes back empty. MensagemRetorno
        /// entries with an empty Codigo are skipped.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            webMethodReturn = "<ListaMensagemRetorno>" + GetValorTag(webMethodReturn.ToString(), "ListaMensagemRetorno") + "</ListaMensagemRetorno>";
            var nfeRetorno = new Dictionary<string, string>();
            var elements = webMethodReturn.ToString().ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));

            foreach (var element in elements)
            {
                if (element.GetNodeValue("Codigo".ToXPathElement()) != "")
                {
                    // The value is the message, followed by "Correção: " on a new line when
                    // Correcao is present. Messages with the same Codigo are joined on new lines.
                    var codigo = element.GetNodeValue("Codigo".ToXPathElement());
                    var mensagem = element.GetNodeValue("Mensagem".ToXPathElement()) + element.GetNodeValue("Correcao".ToXPathElement(), value => "\r\n" + "Correção: " + value);
                    // Example: two messages with Codigo E10, "A" and "B", end up as one entry
                    // "A\r\nB".
                    nfeRetorno[codigo] = nfeRetorno.ContainsKey(codigo) ? nfeRetorno[codigo] + "\r\n" + mensagem : mensagem;
                }
            }
            return nfeRetorno;
        }

        /// <summary>
        /// The cancellation code is fixed as E506, and the id embeds the invoice number: Numero 123
        /// gives "Cancelamento_E506_NF123". The same id is passed to GetSignature as the element to
        /// sign.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            Numero = dados.Numero,
                            Cnpj = dados.Prestador.CPFCNPJ,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM
                        },
                        CodigoCancelamento = "E506",
                        id = "Cancelamento_E506_NF" + dados.Numero
                    },
                },
            };
            // Runs before the signature is computed, so the signature covers the object as it
            // stands after this call.
            this.SetSpecifiedProperty(cancelarNfseEnvio);
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.id, Certificado);

            StringBuilder sb = new System.Text.StringBuilder();

            sb.Append("<cancelarNfse xmlns=\"http://server.nfse.thema.inf.br\"><xml>");
            // Strips the declaration and escapes angle brackets, the same way the query body is
            // built.
            sb.Append(GetXml(cancelarNfseEnvio).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("<", "&lt;").Replace(">", "&gt;"));

            sb.Append("</xml></cancelarNfse>");

            return sb.ToString();
        }

        /// <summary>
        /// Builds a query holding only the provider's document and municipal registration;
        /// Protocolo is left unset.
        /// </summary>
        private NFSEConsultar GetNfseConsultar(string cpfCnpj, string im)
        {
            return new NFSEConsultar()
            {
                Prestador = new Prestador()
                {
                    CPFCNPJ = cpfCnpj,
                    IM = im,
                }
            };
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            var enviarLoteRpsEnvio = GetEnviarLoteRpsEnvio();
            this.SetSpecifiedProperty(enviarLoteRpsEnvio);
            // The batch is signed over LoteRps.id, on top of the RPS signature added in GetRps, so
            // the sent XML carries two signatures.
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);
            // The serialized batch is kept in the inherited Xml field, where GetNFSERetorno later
            // reads it; the two schema resources are passed along with the object.
            Xml = GetXml(enviarLoteRpsEnvio, Properties.Resources.Thema_nfse, Properties.Resources.Thema_xmldsig_core_schema20020212);
            var sb = new System.Text.StringBuilder();
            // "&" must be replaced first. If it came after, the "&" in each "&lt;" and "&gt;"
            // would be escaped again into "&amp;lt;" and "&amp;gt;".
            var xmlEscapado = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
            sb.Append("<recepcionarLoteRpsLimitado xmlns=\"http://server.nfse.thema.inf.br\"><xml>");
            sb.Append(xmlEscapado);
            sb.Append("</xml></recepcionarLoteRpsLimitado>");
            return sb.ToString();
        }
        private EnviarLoteRpsEnvio GetEnviarLoteRpsEnvio()
        {
            return new EnviarLoteRpsEnvio()
            {
                LoteRps = GetLoteRps()
            };
        }
        /// <summary>
        /// The batch number and both ids come from the same Numero: Numero 45 gives "lote_45" here
        /// and "rps_45" in GetInfRps. QuantidadeRps is 1 to match the one-element array from
        /// GetListRps.
        /// </summary>
        private tcLoteRps GetLoteRps()
        {
            return new tcLoteRps()
            {
                id = "lote_" + NFSETransmitir.Numero,
                NumeroLote = NFSETransmitir.Numero,
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                QuantidadeRps = 1,
                ListaRps = GetListRps()
            };
        }
        private tcRps[] GetListRps()
        {
            var rps = new tcRps[1];
            rps[0] = GetRps();
            return rps;
        }
        /// <summary>
        /// SetSpecifiedProperty runs on InfRps before it is signed with its own id, so this
        /// signature covers the updated object.
        /// </summary>
        private tcRps GetRps()
        {
            var infRps = GetInfRps();
            this.SetSpecifiedProperty(infRps);
            return new tcRps()
            {
                InfRps = infRps,
                Signature = XmlUtils.GetSignature<SignatureType>(infRps, infRps.id, Certificado)
            };
        }

        /// <summary>
        /// Enum values are cast to sbyte to send their numeric codes. The intermediary block is
        /// built only when IntermediarioServico is set, since GetIntermediario dereferences it.
        /// </summary>
        private tcInfRps GetInfRps()
        {
            return new tcInfRps()
            {
                id = "rps_" + NFSETransmitir.Numero,
                IdentificacaoRps = GetIdentificacaoRps(),
                DataEmissao = GetData(NFSETransmitir.DataEmissao),
                NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                Status = (sbyte)NFSETransmitir.Status,
                Servico = GetServico(),
                Prestador = GetPrestador(),
                Tomador = GetTomador(),
                IntermediarioServico = NFSETransmitir.IntermediarioServico == null ? null : GetIntermediario()
            };
        }

        private tcIdentificacaoIntermediarioServico GetIntermediario()
        {
            return new tcIdentificacaoIntermediarioServico()
            {
                RazaoSocial = NFSETransmitir.IntermediarioServico.RazaoSocial,
                CpfCnpj = new tcCpfCnpj()
                {
                    Item = NFSETransmitir.IntermediarioServico.CNPJ,
                    ItemElementName = (NFSETransmitir.IntermediarioServico.CNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf),
                }
            };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico()
            {
                Valores = this.GetValores(),
                ItemListaServico = this.NFSETransmitir.Servico.ItemListaServico.Replace(".", ""),
                CodigoCnae = this.NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = this.NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = this.NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = this.NFSETransmitir.Prestador.CodigoMunicipio
            };
        }

        private tcValores GetValores()
        {
            // Starts from BaseCalculo, not ValorServico, then subtracts deductions and the
            // unconditional discount.
            var unabasecalc = this.NFSETransmitir.Servico.BaseCalculo - this.NFSETransmitir.Servico.ValorDeducoes - this.NFSETransmitir.Servico.DescontoIncondicionado;

            return new tcValores()
            {
                ValorServicos = this.NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = this.NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = this.NFSETransmitir.Servico.ValorPis,
                ValorCofins = this.NFSETransmitir.Servico.ValorCofins,
                ValorInss = this.NFSETransmitir.Servico.ValorInss,
                ValorIr = this.NFSETransmitir.Servico.ValorIr,
                ValorCsll = this.NFSETransmitir.Servico.ValorCsll,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ValorIss = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.naoTributavel ? 0 : this.NFSETransmitir.Servico.ValorIss,
                OutrasRetencoes = this.NFSETransmitir.Servico.OutrasRetencoes,
                Aliquota = this.NFSETransmitir.Servico.Aliquota,
                BaseCalculo = unabasecalc > 0 ? unabasecalc : this.NFSETransmitir.Servico.ValorServico,
                ValorIssRetido = this.NFSETransmitir.Servico.ValorIssRetido,
                ValorLiquidoNfse = this.NFSETransmitir.Servico.ValorLiquidoNfse,
                DescontoIncondicionado = this.NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoCondicionado = this.NFSETransmitir.Servico.DescontoCondicionado
            };

        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                Cnpj = this.NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador()
            {
                IdentificacaoTomador = new tcIdentificacaoTomador()
                {
                    CpfCnpj = new tcCpfCnpj()
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf)
                    },
                    InscricaoMunicipal = NFSETransmitir.Tomador.IE
                },
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = GetEndereco()
            };
        }

        private tcEndereco GetEndereco()
        {
            var endereco = this.NFSETransmitir.Tomador.Endereco;

            return new tcEndereco()
            {
                Endereco = endereco.Logradouro,
                Numero = endereco.Numero,
                Complemento = endereco.Complemento,
                Bairro = endereco.Bairro,
                CodigoMunicipio = endereco.CodigoMunicipio,
                Uf = endereco.UF,
                Cep = Convert.ToInt32(endereco.CEP.Replace("-", ""))
            };
        }

        /// <summary>
        /// Rebuilds the date down to whole seconds, dropping milliseconds and ticks. The result has
        /// DateTimeKind.Unspecified.
        /// </summary>
        private DateTime GetData(DateTime data)
        {
            return new DateTime(data.Year, data.Month, data.Day, data.Hour, data.Minute, data.Second);
        }

        /// <summary>
        /// Maps CurrentOperation to a service name; any other operation keeps the ServiceName
        /// already set. A configured EnderecoWsdl replaces both the base address and the service
        /// name. Example: Consultar with no configured address gives GetWsdl() +
        /// "NFSEconsulta?wsdl".
        /// </summary>
        private string GetWsdlThema()
        {

            if (CurrentOperation == Operation.Transmitir)
            {
                ServiceName = "NFSEremessa";
            }
            else if (CurrentOperation == Operation.Consultar)
            {
                ServiceName = "NFSEconsulta";
            }
            else if (CurrentOperation == Operation.Cancelar)
            {
                ServiceName = "NFSEcancelamento";
            }

            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() + ServiceName + "?wsdl" : ConfiguracaoNFSe.EnderecoWsdl + "?wsdl";

        }

        private object AguardarProcessamentoLote()
        {

            var wait = 0;
            object returnWebService = null;

            // Must be set before GetWebService runs inside the lambda, so the endpoint resolves to
            // the query service.
            this.CurrentOperation = Operation.Consultar;
            // Passes null because NFSETransmitir already holds the protocol from the send reply.
            // The method makes a single call with 5000 as the wait argument and does not loop or
            // retry.
            returnWebService = ThreadUtils.WaitAndExecute<string>(() => { return GetWebService().ExecuteMethod<string>(this.ConsultarWebServiceMethodName, GetConsultarNfseRpsEnvio(null)); }, wait == 0 ? 5000 : 5000);

            wait++;

            return returnWebService;
        }

        /// <summary>
        /// The text check only looks for the word. GetValorTag then needs the exact
        /// "&lt;Protocolo&gt;" tag, and returns empty when the tag is absent. An opening tag with
        /// no closing tag makes Remove throw; that error is rethrown as an Exception whose message
        /// is the whole reply.
        /// </summary>
        private void GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn.ToString().Contains("Protocolo"))
                {
                    this.NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                }


            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }
        private string retornoResposta(object webMethodReturn)
        {
            if (webMethodReturn.ToString().Contains("ListaMensagemRetorno"))
            {
            }
            return string.Empty;
        }
        /// <summary>
        /// Example with name "Protocolo": "&lt;a&gt;&lt;Protocolo&gt;9&lt;/Protocolo&gt;&lt;/a&gt;"
        /// is trimmed to "&lt;Protocolo&gt;9&lt;/Protocolo&gt;&lt;/a&gt;", then cut at the first
        /// closing tag, then stripped of the opening tag, giving "9". Tags with attributes don't
        /// match, and a null or tagless input yields an empty string.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (!string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    var retorno = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    retorno = retorno.Remove(retorno.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return retorno;
                }
            }

            return string.Empty;
        }
        protected override void InitializeParameters()
        {
            this.TrasmitirWebServiceMethodName = "urn:recepcionarLoteRpsLimitado";
            this.CancelarWebServiceMethodName = "urn:cancelarNfse";
            // AguardarProcessamentoLote reuses this query method name when it polls after a send.
            this.ConsultarWebServiceMethodName = "urn:consultarLoteRps";
        }

        /// <summary>
        /// XmlConsulta always holds the raw reply. Xml holds the reply when the stored Xml is
        /// empty, or when it lacks "EnviarLoteRpsEnvio" and the operation is Consultar; otherwise
        /// it keeps the stored request. So after a send, the sent batch is kept even though
        /// CurrentOperation has become Consultar.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = !(!string.IsNullOrEmpty(Xml) && (Xml.ToString().Contains("EnviarLoteRpsEnvio") || CurrentOperation != Operation.Consultar)) ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()

                };

            }
            catch
            {
                // Any exception, such as a reply that fails to parse in GetMensagensRetorno, gives
                // a result whose only field is the stored Xml followed by the reply text.
                return new NFSERetorno()
                {
                    Xml = this.Xml + webMethodReturn.ToString(),

                };
            }



        }

        /// <summary>
        /// With no protocol in the reply, the send reply itself is returned and parsed. Otherwise
        /// the result of the follow-up batch query replaces it.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            this.GetProtocolo(webMethodReturn);
            if (string.IsNullOrEmpty(NFSETransmitir.Protocolo) || NFSETransmitir.Protocolo == "")
            {
                return webMethodReturn;
            }
            else
            {
                return AguardarProcessamentoLote();
            }
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // GetWsdlThema sets ServiceName again from CurrentOperation when the web service is
            // created.
            ServiceName = "NFSEcancelamento";
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            ServiceName = "NFSEconsulta";
            return new object[] { GetConsultarNfseRpsEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            ServiceName = "NFSEremessa";
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override string GetWsdl()
        {
            // Producao selects the first base address and every other Ambiente selects the second;
            // GetWsdlThema appends the service name and "?wsdl".
            return this.Ambiente == Ambiente.Producao ? "http://nfe.venancioaires.rs.gov.br/thema-nfse/" : "http://nfehml.venancioaires.rs.gov.br/thema-nfse/services/";
        }

        protected override IWebService GetWebService()
        {
            // A new client is created on each call, so the endpoint reflects CurrentOperation at
            // that moment.
            return new SoapWebService(GetWsdlThema(), Certificado);
        }


    }
}
