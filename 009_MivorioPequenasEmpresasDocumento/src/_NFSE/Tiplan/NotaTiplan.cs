/*
 * Builds the XML requests for sending a single-RPS batch, cancelling a service invoice and
 * querying a batch by protocol, and reads the web service replies, filling in the overridable
 * hooks of NotaEletronicaServico. Each request object is assembled from NFSETransmitir or
 * NFSECancelar data and serialized by GetXml. tratarXml then wraps it in an operation element that
 * carries a fixed 2.03 header and the payload, both inside CDATA. Send and cancel payloads are
 * signed with Certificado before serialization. After a send reply with no error messages, the
 * returned Protocolo is stored on NFSETransmitir and the batch is queried until the reply no
 * longer contains E92 or five attempts have run. The Xml property keeps the last built send
 * request, and GetNFSERetorno copies it into the NFSERetorno.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Description;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.Xml.XPath;
using System.Text;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NotaParana;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tiplan.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

#endregion

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tiplan
{
    internal sealed class NotaTiplan : NotaEletronicaServico
    {
        public NotaTiplan(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        #region methods

        /// <summary>
        /// Takes the prestador document, the municipal registration and the Protocolo only from
        /// NFSETransmitir, so both must be set first; GetProtocolo and GetWebMethodParamsConsultar
        /// set them before this runs.
        /// </summary>
        private string GetConsultarLoteRpsEnvio()
        {
            var xml = GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM 
                }, 
                Protocolo = NFSETransmitir.Protocolo
            });
            return tratarXml(xml,"ConsultarLoteRpsRequest");
        }
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is fixed at 1 for every RPS identification built here.
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // Removes these four namespace declarations from the reply text, so the document is
            // parsed with unqualified element names for the XPath lookups below.
            webMethodReturn = webMethodReturn.ToString().Replace(" xmlns=\"http://nfse.abrasf.org.br/\"", "")
                .Replace(" xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", "")
                .Replace(" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"", "")
                .Replace(" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"", "");

            var mensagens = new Dictionary<string, string>();
            // Every MensagemRetorno element anywhere under the root is collected; a reply without
            // any gives an empty dictionary.
            var listaNodosErro = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));
            foreach (var erroNode in listaNodosErro)
            {
                // Entries are keyed by Codigo. Each text is Mensagem followed, when Correcao
                // exists, by a new line and "Correção: " plus its value. A repeated code appends a
                // CRLF and the new text to the existing entry instead of adding a key: two nodes
                // with code A give one entry holding both messages.
                if (!mensagens.ContainsKey(erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo", false))))
                {
                    mensagens.Add(erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo", false)), erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem", false)) + erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao", false), value => "\r\nCorreção: " + value));
                    continue;
                }

                mensagens[erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo", false))] =
                    mensagens[erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo", false))] + "\r\n" +
                    (erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem", false)) +
                     erroNode.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao", false),
                         value => "\r\nCorreção: " + value));
            }

            return mensagens;
        }

        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            // Picks the element by length: more than 11 characters is tagged Cnpj, 11 or fewer
            // Cpf. An 11-digit value becomes Cpf and a 14-digit value Cnpj. The text itself is
            // passed unchanged, and a null value throws on Length.
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }


        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The cancellation code is always 7, and the Id is "Cancelamento_7_NF" plus the note
            // number, so note 123 gives Cancelamento_7_NF123. The signature below refers to that
            // Id.
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Numero = dados.Numero,
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM
                        },
                        CodigoCancelamento = 7,
                        Id = "Cancelamento_7_NF" + dados.Numero,
                    }
                }
            };

            // Specified flags are set before signing, so the signature covers the object as it
            // will be serialized. Changing Pedido after this point would leave the signature out
            // of step with the content.
            SetSpecifiedProperty(cancelarNfseEnvio);
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            var xml = GetXml(cancelarNfseEnvio);
            return tratarXml(xml,"CancelarNfseRequest");
        }

        private string GetXmlCabecalho()
        {
            // The 2.03 version here matches the versao written on the batch in GetLoteRps.
            return "<cabecalho xmlns=\"http://www.abrasf.org.br/nfse.xsd\" versao=\"2.03\"><versaoDados>2.03</versaoDados></cabecalho>";
        }

        private string tratarXml(string xml, string method)
        {
            // Wraps a serialized payload in an element named nfse: plus the method.
            // CancelarNfseRequest, for example, gives nfse:CancelarNfseRequest containing
            // nfseCabecMsg with the header and nfseDadosMsg with the payload, each as CDATA text.
            var sb = new StringBuilder();
            sb.Append("<nfse:"+method+">");
            sb.Append("<nfseCabecMsg><![CDATA["+ GetXmlCabecalho() +"]]></nfseCabecMsg>");
            sb.Append("<nfseDadosMsg><![CDATA["+ xml +"]]></nfseDadosMsg>");
            sb.Append("</nfse:" + method + ">");
            return sb.ToString();
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            // Order matters: build the batch, set the specified flags, sign over LoteRps.Id,
            // serialize with the three embedded schema resources, then wrap. The result is kept in
            // Xml so GetNFSERetorno can return the request that was sent.
            var enviarLoteRpsEnvio = GetEnviarLoteRpsEnvio();
            SetSpecifiedProperty(enviarLoteRpsEnvio);
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.Id, Certificado);
            Xml = GetXml(enviarLoteRpsEnvio, new string[]{Properties.Resources.Tiplan_nfse,Properties.Resources.tiplan_nfse2,Properties.Resources.tiplan_xmldsig_core_schema_v01}
            );
            Xml = tratarXml(Xml, "RecepcionarLoteRpsRequest");
            return Xml;
        }


        private EnviarLoteRpsEnvio GetEnviarLoteRpsEnvio()
        {
            return new EnviarLoteRpsEnvio
            {
                LoteRps = GetLoteRps()
            };
        }

        private tcLoteRps GetLoteRps()
        {
            // Both the batch number and the Id come from the RPS number, so Numero 45 gives Id
            // lote45. QuantidadeRps is 1 to match the one-element list from GetListaRps.
            return new tcLoteRps
            {
                Id = "lote" + NFSETransmitir.Numero,
                versao = "2.03",
                NumeroLote = NFSETransmitir.Numero,
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                QuantidadeRps = 1,
                ListaRps = GetListaRps()
            };
        }

        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {

            var rps = new tcDeclaracaoPrestacaoServico();
            // The Id joins number and series without a separator: 45 and series A give RPS45A.
            // Competencia keeps only the date part of DataEmissao. The enum values are cast to
            // sbyte, so their numeric values are what gets sent.
            var infRps = new tcInfDeclaracaoPrestacaoServico
            {
                Id = "RPS" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                Rps = GetRps(),
                Competencia = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural, 
                Servico = GetServico(),
                Prestador = GetPrestador(),
                Tomador = GetTomador()
            };

            rps.InfDeclaracaoPrestacaoServico = infRps;
            return new[] { rps };
        }

        private tcInfRps GetRps()
        {
            return new tcInfRps
            {
                Status = (sbyte)NFSETransmitir.Status,
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                IdentificacaoRps = GetIdentificacaoRps()
            };
        }

        private tcDadosServico GetServico()
        {
            // The two municipal codes go through Convert.ToInt32, which throws on non-numeric
            // text. ResponsavelRetencao is 1 and marked specified only when IssRetido is 1.
            // Otherwise it is 0 and left unspecified, so the serializer omits it.
            return new tcDadosServico
            {
                Valores = GetValores(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = Convert.ToInt32(NFSETransmitir.Servico.CodigoTributacaoMunicipio),
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                MunicipioIncidencia = Convert.ToInt32(NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico),
                ResponsavelRetencao = ((sbyte)NFSETransmitir.Servico.IssRetido) == 1 ? (sbyte)1 : (sbyte)0,
                ResponsavelRetencaoSpecified = ((sbyte)NFSETransmitir.Servico.IssRetido) == 1 ? true : false,
            };
        }

        private tcValoresDeclaracaoServico GetValores()
        {
            // Every amount is copied as given; nothing is totalled or recalculated here.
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
                OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado,
                DescontoCondicionado = NFSETransmitir.Servico.DescontoCondicionado
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
            };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj { Item = NFSETransmitir.Tomador.CPFCNPJ, ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf }
                },
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = GetEndereco(),
            };
        }

        private tcEndereco GetEndereco()
        {
            var endereco = NFSETransmitir.Tomador.Endereco;
            return new tcEndereco
            {
                Endereco = endereco.Logradouro,
                Numero = endereco.Numero,
                Complemento = endereco.Complemento,
                Bairro = endereco.Bairro,
                CodigoMunicipio = endereco.CodigoMunicipio,
                Uf = endereco.UF,
                Cep = endereco.CEP.Replace("-", "")
            };
        }

        /// <summary>
        /// Only when the reply holds no MensagemRetorno is Protocolo read by GetValorTag and stored
        /// on NFSETransmitir, where the later batch query picks it up. Otherwise the result is
        /// empty. Any failure, including unparsable XML, is rethrown as an Exception whose message
        /// is the raw reply.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                var mensagens = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

                if (webMethodReturn != null && mensagens.Count() == 0)
                {
                    NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                    return NFSETransmitir.Protocolo;
                }

                return "";
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }
        
        /// <summary>
        /// Uses a text search, not XML parsing. It cuts from the first opening tag to the next
        /// closing tag and removes the opening tag, so a reply containing
        /// &lt;Protocolo&gt;987&lt;/Protocolo&gt; yields 987. Only a bare tag with no prefix or
        /// attributes matches; null, empty or absent input gives an empty string.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (!string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    string numeroNfse = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    numeroNfse = numeroNfse.Remove(numeroNfse.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return numeroNfse;
                }
            }

            return string.Empty;
        }
        
        /// <summary>
        /// Runs the batch query at most five times and stops as soon as a reply is null or lacks
        /// E92. The last reply is returned whatever it contains. A new web service is created for
        /// each attempt. tentativas is incremented before the delay argument is evaluated, so that
        /// argument is 5000 on every pass.
        /// </summary>
        private string AguardarProcessamentoLote()
        {
            int tentativas = 0;
            string retorno = null;
            do
            {
                tentativas++;
                retorno = ThreadUtils.WaitAndExecute(() =>
                {
                    var webService = GetWebService();
                    return webService.ExecuteMethod<string>(ConsultarWebServiceMethodName,new object[]{ GetConsultarLoteRpsEnvio() }).ToString();
                }, tentativas == 0 ? 0 : 5000);
            } while ((retorno != null && retorno.Contains("E92") && tentativas < 5));

            return retorno;
        }

        #endregion methods

        #region override

        protected override void InitializeParameters()
        {
            // These are the service name and the three operation action names the base class uses
            // when calling the web service.
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "http://nfse.abrasf.org.br/RecepcionarLoteRps";
            CancelarWebServiceMethodName = "http://nfse.abrasf.org.br/CancelarNfse";
            ConsultarWebServiceMethodName = "http://nfse.abrasf.org.br/ConsultarLoteRps";
        }

        #region GetNfseRetorno

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            // If the reply cannot be parsed, only the raw reply is returned, as Xml, with no
            // messages or protocol.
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
                return new NFSERetorno{Xml = webMethodReturn.ToString()};
            }
        }

        #endregion GetNfseRetorno

        #region GetReturns

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A send reply without messages goes on to store the protocol and poll, and the final
            // query reply is returned instead of the send reply. A reply with errors is returned
            // unchanged.
            var mensagens = GetMensagensRetorno(webMethodReturn);

            if (mensagens.Count == 0)
            {
                GetProtocolo(webMethodReturn);
                return AguardarProcessamentoLote();
            }

            return webMethodReturn;
        }

        #endregion GetReturns

        #region GetWebMethodParams

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A given Protocolo is copied onto NFSETransmitir together with the Prestador,
            // creating NFSETransmitir if needed, because GetConsultarLoteRpsEnvio reads only from
            // there. Without a Protocolo, the query uses whatever NFSETransmitir already holds.
            if (!string.IsNullOrEmpty(dados.Protocolo))
            {
                if (NFSETransmitir == null)
                {
                    NFSETransmitir = new NFSETransmitir();
                }

                NFSETransmitir.Protocolo = dados.Protocolo;
                NFSETransmitir.Prestador = dados.Prestador;
            }

            return new object[] { GetConsultarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        #endregion GetWebMethodParams

        #region GetWebService

        protected override string GetWsdl()
        {
            // A non-empty EnderecoWsdl in the configuration overrides the built-in address;
            // otherwise the built-in address is chosen by Ambiente.
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ?
                Ambiente == Ambiente.Producao ?
                    "https://spe.macae.rj.gov.br/nfse/WSNacional/nfse.asmx?wsdl"
                    : "https://spe.macae.rj.gov.br/nfse/WSNacional/nfse.asmx?wsdl"
                : ConfiguracaoNFSe.EnderecoWsdl;
        }
        protected override IWebService GetWebService()
        {
            // Each call creates a new SoapTiplanWebService for the WSDL address and the
            // certificate.
            return new SoapTiplanWebService(GetWsdl(),Certificado);
        }

        #endregion

        #endregion override
    }
}
