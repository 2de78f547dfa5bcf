/*
 * Builds, signs and sends NFS-e requests to a municipal SOAP service: it transmits a lote holding
 * one RPS, queries a lote by protocol, and cancels a note. Each request object is serialized to
 * XML, signed where required, and wrapped by PreparaXml inside a CDATA section of an operation
 * element before the base class sends it through the client from GetWebService. After a
 * transmission, GetReturnTrasmitir reads the returned messages; if there are none, it takes the
 * protocol and polls the query method until the lote result appears. NFSETransmitir, inherited
 * from the base class, is shared state: it supplies every field of the lote and receives the
 * protocol, which GetNFSERetorno later reports.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV3.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV3
{
    internal sealed class NotaProninV3 : NotaEletronicaServico
    {
        public NotaProninV3(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao) { }

        /// <summary>
        /// Keeps querying the lote by protocol until a response contains
        /// "ConsultarLoteRpsResposta", at most five times, and returns the last response.
        /// </summary>
        private Object AguardarProcessamentoLote(String protocolo)
        {
            Object webMethodReturn = null;
            Object webMethod = null;
            int i = 0;

            // The query reuses the provider and credentials of the transmitted note, so polling
            // depends on NFSETransmitir still holding that note.
            var dados = new NFSEConsultar();
            dados.Protocolo = protocolo;
            dados.Prestador = NFSETransmitir.Prestador;;
            dados.Senha = NFSETransmitir.Senha;
            dados.Usuario = NFSETransmitir.Usuario;

            do
            {
                i++;
                // Each attempt rebuilds the query envelope, and that also writes the protocol back
                // onto NFSETransmitir.
                webMethodReturn = ThreadUtils.WaitAndExecute(delegate
                {
                    return GetWebService().ExecuteMethod<String>(ConsultarWebServiceMethodName, new Object[] { GetXmlConsultarLoteRpsEnvio(dados) });
                }, 5000);

            } while (!webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta") && i < 5);


            if (webMethod != null)
                webMethodReturn = webMethod;

            return webMethodReturn;
        }

        /// <summary>
        /// Sent as the SOAP header with every request built by GetWebService; its version 2.02
        /// matches the versao set on the lote.
        /// </summary>
        private String GetnfseCabecMsg()
        {
            return "<cabecalho versao=\"2.02\" xmlns=\"http://tempuri.org/\" ><versaoDados>2.02</versaoDados></cabecalho>";
        }

     
        /// <summary>
        /// When the reception response carries any message, the raw response is returned unchanged
        /// so GetNFSERetorno can report those messages; otherwise the final query response replaces
        /// it.
        /// </summary>
        protected override Object GetReturnTrasmitir(Object webMethodReturn)
        {            
            Dictionary<String, String> errosRetorno = GetMensagensRetorno(webMethodReturn);
            if (errosRetorno.Count == 0)
                //INICIANDO PROCESSO PARA OBTER RETORNO DO LOTE USANDO O PROTOCOLO E FAZENDO QUERY.
                return AguardarProcessamentoLote(GetProtocolo(webMethodReturn));
            else
                return webMethodReturn;
        }

        /// <summary>
        /// The lote always holds exactly one RPS, which is why QuantidadeRps is 1, and its
        /// NumeroLote reuses the RPS number.
        /// </summary>
        private String GetXmlEnviarLoteRpsEnvio()
        {
            EnviarLoteRpsEnvio envio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    versao = "2.02",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before signing so the Specified flags are already settled when the object is
            // serialized and signed.
            SetSpecifiedProperty(envio);

            // ListaRps was built, and its declaration signed, inside the initializer above, so the
            // inner signature exists before this outer one over the element with Id "lote".
            envio.Signature = XmlUtils.GetSignature(envio, envio.LoteRps.Id, Certificado);            
            // The serialized lote is kept in Xml so GetNFSERetorno can return what was sent; the
            // default namespace declaration is stripped before wrapping.
            Xml = GetXml(envio, Properties.Resources.anchieta_nfse, Properties.Resources.anchieta_xmldsig_core_schema20020212).Replace("xmlns=\"http://nfse.abase.com.br/nfse.xsd\"", "");

            return PreparaXml("RecepcionarLoteRps", Xml);
        }
        /// <summary>
        /// For example, method "CancelarNfse" yields a CancelarNfse element containing xmlEnvio,
        /// with the payload inside CDATA so the service receives it as text rather than as part of
        /// the SOAP body. Only a declaration written exactly with utf-8 in lowercase and double
        /// quotes is removed.
        /// </summary>
        private String PreparaXml(String method, String xml)
        {
            StringBuilder NFSESoapEnv = new StringBuilder();
            NFSESoapEnv.Append("<" + method + " xmlns=\"http://tempuri.org/\">");
            NFSESoapEnv.Append("<xmlEnvio><![CDATA[");

            NFSESoapEnv.Append(xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("xmlns=\"http://nfse.abase.com.br/nfse.xsd\"", ""));
            NFSESoapEnv.Append("]]></xmlEnvio>");
            NFSESoapEnv.Append("</" + method + ">");
            return NFSESoapEnv.ToString();
        }

        /// <summary>
        /// A non-empty protocol is recorded on NFSETransmitir, creating it when it is null, so that
        /// GetNFSERetorno can report it after a query; an empty protocol leaves it unchanged.
        /// Unlike transmission and cancellation, this request is not signed.
        /// </summary>
        private String GetXmlConsultarLoteRpsEnvio(NFSEConsultar dados)
        {
            if (!String.IsNullOrEmpty(dados.Protocolo))
            {
                if (NFSETransmitir == null)
                {
                    NFSETransmitir = new NFSETransmitir();
                }
                this.NFSETransmitir.Protocolo = dados.Protocolo;
            }

            String xml = GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                    InscricaoMunicipal = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            });
           
            return PreparaXml("ConsultarLoteRps", xml.ToString());
        }

        /// <summary>
        /// Builds a cancellation with the fixed cancellation code 2; the signature references the
        /// Id "cancel" set on InfPedidoCancelamento and is attached to Pedido.
        /// </summary>
        private String GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        },                        
                        CodigoCancelamento = 2,
                        CodigoCancelamentoSpecified = true
                    }
                }
            };            

            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);
            return PreparaXml("CancelarNfse", GetXml(cancelarNfseEnvio));
        }

        /// <summary>
        /// Takes the inner text of RecepcionarLoteRpsResult, parses it, and only when it contains
        /// no MensagemRetorno stores and returns its Protocolo; otherwise it returns an empty
        /// string. Any failure is rethrown as a plain Exception whose message is the response text
        /// held at that point.
        /// </summary>
        private String GetProtocolo(Object webMethodReturn)
        {
            try
            {
                // The parameter is overwritten here, so the catch below reports the extracted
                // inner text once this line has run.
                webMethodReturn = GetValorTag(webMethodReturn.ToString(), "RecepcionarLoteRpsResult");

                IEnumerable<XElement> mensagensRetorno = XDocumentUtils.ToXDocument(webMethodReturn.ToString()).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno"));
                if (webMethodReturn != null && mensagensRetorno.Count() == 0)
                {
                    this.NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                    return this.NFSETransmitir.Protocolo;
                }
                return "";
            }
            catch (Exception e)
            {
                String erroMensagem = webMethodReturn.ToString();

                throw new Exception(erroMensagem);
            }
        }

        /// <summary>
        /// Cuts plain text between the first opening tag and the first closing tag after it. For
        /// "&lt;r&gt;&lt;Protocolo&gt;77&lt;/Protocolo&gt;&lt;/r&gt;" and "Protocolo": removing up
        /// to the opening tag leaves "&lt;Protocolo&gt;77&lt;/Protocolo&gt;&lt;/r&gt;", cutting at
        /// the closing tag leaves "&lt;Protocolo&gt;77", and removing the opening tag gives "77".
        /// Tags with attributes or prefixes do not match, and a missing tag gives an empty string.
        /// </summary>
        private String GetValorTag(String xml, String name)
        {
            if (xml != null)
                if (!String.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    String xmlRetLote = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    xmlRetLote = xmlRetLote.Remove(xmlRetLote.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return xmlRetLote;
                }

            return String.Empty;
        }

        /// <summary>
        /// The Id is "RPS" followed by number and series, for example number 15 and series "A" give
        /// "RPS15A". Each declaration is signed over that Id before being returned in a one-element
        /// array.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            var declaracaoPrestacaoServico = new tcDeclaracaoPrestacaoServico();
            var infDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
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

            declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico = infDeclaracaoPrestacaoServico;
            declaracaoPrestacaoServico.Signature = XmlUtils.GetSignature(declaracaoPrestacaoServico, declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico.Id, Certificado);

            return new[] { declaracaoPrestacaoServico };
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

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            // Tipo is fixed at 1 for every RPS.
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        /// <summary>
        /// The customer document is classified by length as in GetCpfCnpj: more than 11 characters
        /// is sent as cnpj, otherwise as cpf.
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
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.cnpj : ItemChoiceType.cpf
                    }
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP,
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
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// CodigoTributacaoMunicipio is parsed with Int32.Parse, so a non-numeric code throws
        /// FormatException and a null one throws ArgumentNullException. The service is taxed in the
        /// provider's own municipality, which is reused as MunicipioIncidencia.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = Int32.Parse(NFSETransmitir.Servico.CodigoTributacaoMunicipio),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
                Valores = GetTcValoresDeclaracaoServico(),
                MunicipioIncidencia = NFSETransmitir.Prestador.CodigoMunicipio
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
                ValorIss = NFSETransmitir.OptanteSimplesNacional == Confirmacao.Nao ? 0 : NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.OptanteSimplesNacional == Confirmacao.Nao ? 0 : NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
            };
        }

        /// <summary>
        /// Chooses the element by length: 14 digits give cnpj, 11 give cpf. Formatting characters
        /// count toward the length, so a punctuated CPF of 14 characters would be sent as cnpj.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(String cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.cnpj : ItemChoiceType.cpf,
                Item = cpfCnpj
            };
        }

        /// <summary>
        /// Picks the result element by whichever result name appears first in this order: consulta,
        /// cancel, then reception. Messages with a blank Mensagem are skipped. Codigo is the key,
        /// and messages sharing a code are joined on new lines. Correcao is appended on a new line
        /// when present. With no "MensagemRetorno" in the text the result is empty.
        /// </summary>
        private Dictionary<String, String> GetMensagensRetorno(Object webMethodReturn)
        {
            Dictionary<String, String> mensagensRetorno = new Dictionary<String, String>();
            // Without this check the result tag would be extracted and parsed even when there is
            // nothing to read.
            if (webMethodReturn.ToString().Contains("MensagemRetorno"))
            {
                webMethodReturn = GetValorTag(webMethodReturn.ToString(), webMethodReturn.ToString().Contains("ConsultarLoteRpsResult") ? "ConsultarLoteRpsResult" :
                    webMethodReturn.ToString().Contains("CancelarNfseResult") ? "CancelarNfseResult" : "RecepcionarLoteRpsResult");

                IEnumerable<XElement> mensagensRetornoXml = XDocumentUtils.ToXDocument(webMethodReturn.ToString()).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno"));
                foreach (XElement mensagemRetorno in mensagensRetornoXml)
                    if (mensagemRetorno.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem")).Trim() != "")
                    {
                        String codigo = mensagemRetorno.GetNodeValue(XDocumentUtils.ToXPathElement("Codigo"));
                        String mensagem = mensagemRetorno.GetNodeValue(XDocumentUtils.ToXPathElement("Mensagem")) + mensagemRetorno.GetNodeValue(XDocumentUtils.ToXPathElement("Correcao"), value => "\r\nCorreção: " + value);
                        mensagensRetorno[codigo] = mensagensRetorno.ContainsKey(codigo) ? mensagensRetorno[codigo] + "\r\n" + mensagem : mensagem;
                    }
            }
            return mensagensRetorno;
        }

        #region Overrides

        /// <summary>
        /// A WSDL address from the NFS-e configuration takes precedence, and GetWsdl is used only
        /// when that address is null or empty.
        /// </summary>
        private String GetWsdlProninV3()
        {
            return String.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Transmission and cancellation use the generation interface actions, while queries use
        /// the consultation interface action; AguardarProcessamentoLote relies on the query action
        /// set here.
        /// </summary>
        protected override void InitializeParameters()
        {
            this.ServiceName = "NFSeIntegracao";
            this.TrasmitirWebServiceMethodName = "http://tempuri.org/INFSEGeracao/RecepcionarLoteRps";
            this.ConsultarWebServiceMethodName = "http://tempuri.org/INFSEConsultas/ConsultarLoteRps";
            this.CancelarWebServiceMethodName = "http://tempuri.org/INFSEGeracao/CancelarNfse"; 
        }

        protected override String GetWsdl()
        {
            return this.Ambiente == Ambiente.Producao
                ? "http://177.155.140.102:81/NFSe.Portal.Integracao/Services.svc?wsdl"
                : "http://177.155.140.102:81/NFSe.Portal.Integracao/Services.svc?wsdl";
        }

        /// <summary>
        /// Xml is the sent request unless it is empty or the current operation is a query, in which
        /// case the response text is used; XmlConsulta always holds the response text. If building
        /// the result fails, for instance when the response cannot be parsed, only a combined text
        /// of the sent XML and the response is returned.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(Object webMethodReturn)
        {
            try
            {
                return new NFSERetorno { 
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = this.NFSETransmitir==null?"": this.NFSETransmitir.Protocolo,
                    Xml = !String.IsNullOrEmpty(Xml) && this.CurrentOperation != Operation.Consultar ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new NFSERetorno { Xml = Xml + " - "+ webMethodReturn.ToString() };
            }
        }

        protected override Object[] GetWebMethodParamsTransmitir()
        {
            return new Object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override Object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new Object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override Object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new Object[] { GetXmlConsultarLoteRpsEnvio(dados) };
        }

        /// <summary>
        /// A new client is created on each call, so every poll in AguardarProcessamentoLote uses a
        /// fresh one, carrying the certificate and the fixed header.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapProninWebService(GetWsdlProninV3(), this.Certificado, cabecalho: this.GetnfseCabecMsg());
        }

        #endregion
    }
}
