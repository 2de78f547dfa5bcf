/*
 * Builds, signs and sends NFS-e requests to the Abase web service and reads its replies, as an
 * override of the shared service-invoice base. Each request is an ABRASF 2.01 message built from
 * the tc* types and serialized. It is wrapped as CDATA in nfseDadosMsg, next to a fixed
 * nfseCabecMsg header, inside a named envelope element. After a send whose reply has no
 * MensagemRetorno, the protocol is read and the lot is queried repeatedly until a
 * ConsultarLoteRpsResposta arrives; a lot with Situacao "4" then triggers one invoice query by
 * RPS. The Xml field and NFSETransmitir carry state between the send, the polling and
 * GetNFSERetorno.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Collections;
using System.Xml.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaAbase
{
    /// <summary>
    /// Abase variant of the base class. Its overrides supply the WSDL, the SOAP action names, the
    /// request parameters and the reply handling. NFSETransmitir, Certificado, Ambiente and Xml are
    /// inherited, not declared here.
    /// </summary>
    internal sealed class NotaAbase : Resources.Class.Abstract.NotaEletronicaServico
    {
        public NotaAbase(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        { }

        #region AguardarProcessamentoLote
        /// <summary>
        /// Polls the lot status for the protocol taken from the send reply. The query reuses
        /// prestador, senha and usuario from NFSETransmitir, so NFSETransmitir must still hold the
        /// sent note. The loop ends only when the reply text contains ConsultarLoteRpsResposta.
        /// Each pass goes through ThreadUtils.WaitAndExecute with 5000 and builds a new web service
        /// instance.
        /// </summary>
        private object AguardarProcessamentoLote(string protocolo)
        {
            object resposta = null;
            object retorno = null;
            NFSEConsultar dados = new NFSEConsultar();
            dados.Protocolo = protocolo;
            dados.Prestador = NFSETransmitir.Prestador;
            dados.Senha = NFSETransmitir.Senha;
            dados.Usuario = NFSETransmitir.Usuario;
            do
            {
                resposta = ThreadUtils.WaitAndExecute<object>(() => GetWebService().ExecuteMethod<string>(this.ConsultarWebServiceMethodName, GetXmlConsultarSituacaoLoteRpsEnvio(dados)), 5000);

            } while (!resposta.ToString().Contains("ConsultarLoteRpsResposta"));

            // dados is not passed here, so AguardaProcessamentoNfse hands null to
            // GetXmlConsultaNfseEnvio. That method then builds the invoice query from
            // NFSETransmitir, which needs NFSETransmitir.Numero to be non-empty and not "0".
            retorno = AguardaProcessamentoNfse(resposta);

            // When the lot is processed and the invoice reply holds CompNfse, that reply is
            // returned; otherwise the caller gets the lot status reply.
            if (retorno != null) resposta = retorno;

            return resposta;
        }
        #endregion

        #region AguardaProcessamentoNfse
        /// <summary>
        /// Returns the invoice reply only when the given reply has a Situacao equal to "4" and the
        /// follow-up ConsultaNfseRps reply contains CompNfse. Every other case gives null, which
        /// both callers read as "keep the first reply". Situacao is read with GetValorTag, so only
        /// a bare &lt;Situacao&gt; tag, without prefix or attributes, is found.
        /// </summary>
        private object AguardaProcessamentoNfse(object resposta, NFSEConsultar dados = null)
        {
            object retorno = null;
            if (resposta.ToString().Contains("Situacao"))
            {
                string SituacaoLote = GetValorTag(resposta.ToString(), "Situacao");
                if (SituacaoLote == "4")
                {
                    int cont = 0;
                    // The do-while runs exactly once: cont goes from 0 to 1, and 1 <= 0 is false.
                    do
                    {
                        // The invoice reply has its &lt; and &gt; turned back into < and >, so the
                        // CompNfse search below and the caller see the nested message as markup in
                        // the returned text.
                        retorno = ThreadUtils.WaitAndExecute<object>(() =>
                            GetWebService().ExecuteMethod<string>("http://nfse.abase.com.br/NFSeWS/ConsultaNfseRps", GetXmlConsultaNfseEnvio(dados)).Replace("&lt;", "<").Replace("&gt;", ">"), 5000);
                        cont++;
                    } while (cont <= 0);
                    if (retorno.ToString().Contains("CompNfse"))
                    {
                        return retorno;
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// The same header is placed in every envelope this class builds: send, lot query, invoice
        /// query and cancel.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            // The header goes inside nfseCabecMsg as text, so every '<' is written as "&lt;". A
            // bare '>' is allowed in XML text and is left as is.
            return "&lt;cabecalho versao=\"2.01\" xmlns:ns2=\"http://www.w3.org/2000/09/xmldsig#\" xmlns=\"http://www.abrasf.org.br/nfse.xsd\">" +
                            "&lt;versaoDados>2.01&lt;/versaoDados>" +
                          "&lt;/cabecalho>";
        }

        #endregion

        /// <summary>
        /// Acts on the send reply. An empty message dictionary is taken as acceptance, so the
        /// protocol is extracted and the call blocks in AguardarProcessamentoLote until a lot
        /// status reply comes back.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            Dictionary<string, string> MensagensRetorno = GetMensagensRetorno(webMethodReturn);

            if (MensagensRetorno.Count == 0)
            {
                return AguardarProcessamentoLote(GetProtocolo(webMethodReturn)); // necessário aguardar processamento do lote
            }
            else
            {
                return webMethodReturn; // pode retornar a lista de mensagens de retorno
            }
        }

        #region GetXmlEnviarLoteRpsEnvio
        /// <summary>
        /// Builds the send envelope for a lot with one RPS. The lot number is
        /// NFSETransmitir.Numero, the same number the RPS carries. QuantidadeRps = 1 matches the
        /// single-element array from GetListaRps.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            EnviarLoteRpsEnvio enviarLote = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    versao = "2.01",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs on the finished object before signing, so whatever it changes is part of the
            // signed content.
            SetSpecifiedProperty(enviarLote);

            // The signature points at LoteRps by its Id "lote". It must be assigned before GetXml
            // so that the serialized text carries it.
            enviarLote.Signature = XmlUtils.GetSignature<SignatureType>(enviarLote, enviarLote.LoteRps.Id, this.Certificado);
            // Xml first holds the bare lot message, serialized with the two schema resources
            // passed along. It is then replaced by the envelope, which GetNFSERetorno later
            // reports for operations other than a query.
            Xml = GetXml(enviarLote, new string[] { Properties.Resources.anchieta_nfse, Properties.Resources.anchieta_xmldsig_core_schema20020212 });

            // The lot message goes into CDATA, so its markup and signature travel as text without
            // escaping, unlike the header, which is escaped by hand.
            string xmlAbase = new StringBuilder()
                .Append("<RecepcionarLoteRps xmlns=\"http://nfse.abase.com.br/NFSeWS\">")
                .Append("<nfseCabecMsg>")
                .Append(GetnfseCabecMsg())
                .Append("</nfseCabecMsg>")
                .Append("<nfseDadosMsg><![CDATA[")
                .Append(Xml)
                .Append("]]></nfseDadosMsg>")
                .Append("</RecepcionarLoteRps>")
                .ToString();

            Xml = xmlAbase;

            return Xml;
        }
        #endregion

        #region GetXmlConsultarSituacaoLoteRpsEnvio
        /// <summary>
        /// Builds the lot status query, which is not signed. A non-empty protocol is copied into
        /// NFSETransmitir, which is created if missing, so that GetNFSERetorno can report the
        /// protocol.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(NFSEConsultar dados)
        {
            if (!String.IsNullOrEmpty(dados.Protocolo))
            {
                if (NFSETransmitir == null)
                    NFSETransmitir = new NFSETransmitir();
                NFSETransmitir.Protocolo = dados.Protocolo;
            }

            string xml = GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),

                    InscricaoMunicipal = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            }
             );

            var xmlAbase = new StringBuilder()
                .Append("<ConsultaLoteRps xmlns=\"http://nfse.abase.com.br/NFSeWS\">")
                .Append("<nfseCabecMsg>")
                .Append(GetnfseCabecMsg())
                .Append("</nfseCabecMsg>")
                .Append("<nfseDadosMsg><![CDATA[")
                .Append(xml)
                .Append("]]></nfseDadosMsg>")
                .Append("</ConsultaLoteRps>").ToString();

            xml = xmlAbase;

            return xml;
        }
        #endregion

        #region GetXmlConsultaNfseEnvio
        /// <summary>
        /// Builds the invoice-by-RPS query. When NFSETransmitir holds a number that is neither
        /// empty nor "0", the dados argument is dropped and rebuilt from the prestador, number and
        /// series in NFSETransmitir. NFSETransmitir must be non-null, because its Numero is read
        /// first.
        /// </summary>
        private string GetXmlConsultaNfseEnvio(NFSEConsultar dados)
        {
            if (!String.IsNullOrEmpty(NFSETransmitir.Numero) && NFSETransmitir.Numero != "0")
            {
                dados = new NFSEConsultar();
                dados.Prestador.CPFCNPJ = NFSETransmitir.Prestador.CPFCNPJ;
                dados.Prestador.IM = NFSETransmitir.Prestador.IM;
                dados.identificacaoRps.Numero = NFSETransmitir.Numero;
                dados.identificacaoRps.Serie = NFSETransmitir.Serie;
            }

            // Tipo stays 1, the same value GetIdentificacaoRps sends with the RPS.
            ConsultarNfseRpsEnvio consulta = new ConsultarNfseRpsEnvio
            {
                IdentificacaoRps = new tcIdentificacaoRps
                {
                    Numero = dados.identificacaoRps.Numero, // número da nota
                    Serie = dados.identificacaoRps.Serie,
                    Tipo = (sbyte)1
                },
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),

                    InscricaoMunicipal = dados.Prestador.IM
                }
            };

            string xml = GetXml(consulta);

            var xmlAbase = new StringBuilder()
                .Append("<ConsultaNfseRps xmlns=\"http://nfse.abase.com.br/NFSeWS\">")
                .Append("<nfseCabecMsg>")
                .Append(GetnfseCabecMsg())
                .Append("</nfseCabecMsg>")
                .Append("<nfseDadosMsg><![CDATA[")
                .Append(xml)
                .Append("]]></nfseDadosMsg>")
                .Append("</ConsultaNfseRps>").ToString();
            return xmlAbase;
        }
        #endregion

        #region GetXmlCancelarNfseEnvio

        /// <summary>
        /// Builds and signs the cancel envelope from the note number, the prestador and the cancel
        /// code in dados. CodigoCancelamentoSpecified is set to true so that XML serialization
        /// writes CodigoCancelamento.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {

            CancelarNfseEnvio cancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ)
                            , InscricaoMunicipal = dados.Prestador.IM
                            , Numero = dados.Numero
                            , CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        },

                        CodigoCancelamento = (sbyte)dados.TipoCancelamento
                        , CodigoCancelamentoSpecified = true
                    }
                }
            };

            // The signature sits on Pedido and points at the Id "cancel" of InfPedidoCancelamento.
            // It is set before GetXml serializes the request below.
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id,
                    this.Certificado);

            string xmlAbase = new StringBuilder()
                .Append("<CancelaNfse xmlns=\"http://nfse.abase.com.br/NFSeWS\">")
                .Append("<nfseCabecMsg>")
                .Append(GetnfseCabecMsg())
                .Append("</nfseCabecMsg>")
                .Append("<nfseDadosMsg><![CDATA[")
                .Append(GetXml(cancelarNfseEnvio))
                .Append("]]></nfseDadosMsg>")
                .Append("</CancelaNfse>").ToString();

            // Kept in Xml so that GetNFSERetorno returns the sent cancel envelope.
            Xml = xmlAbase;

            return Xml;
        }
        #endregion

        #region GetProtocolo
        /// <summary>
        /// Reads the protocol from the send reply. With no MensagemRetorno elements, the Protocolo
        /// tag text is stored in NFSETransmitir and returned; with messages it returns "". Any
        /// exception while parsing becomes an Exception whose message is the whole reply text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                IEnumerable<XElement> elementos = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

                if (webMethodReturn != null && elementos.Count() == 0)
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
        #endregion

        #region GetValorTag
        /// <summary>
        /// Cuts out the text between the first &lt;name&gt; and the next &lt;/name&gt; with string
        /// operations, not XML parsing. Example: xml
        /// "&lt;r&gt;&lt;Situacao&gt;4&lt;/Situacao&gt;&lt;/r&gt;" with name "Situacao". Removing
        /// up to the opening tag leaves "&lt;Situacao&gt;4&lt;/Situacao&gt;&lt;/r&gt;". Cutting at
        /// "&lt;/Situacao&gt;" leaves "&lt;Situacao&gt;4", and dropping "&lt;Situacao&gt;" gives
        /// "4". A null xml, or one without the exact opening tag, gives an empty string.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
                if (!String.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    string valor = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    valor = valor.Remove(valor.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return valor;
                }

            return string.Empty;
        }
        #endregion

        #region GetListaRps
        /// <summary>
        /// Builds the single signed RPS declaration. Its Id joins number and series: Numero "15"
        /// and Serie "A" give "RPS15A". The signature points at that Id and is added after every
        /// field is filled.
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            tcDeclaracaoPrestacaoServico declaraca = new tcDeclaracaoPrestacaoServico();

            // Competencia is rebuilt from year, month and day, which drops the time of day.
            var dados = new tcInfDeclaracaoPrestacaoServico
            {
                Id = "RPS" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                Rps = GetRps(),
                Competencia = new DateTime(this.NFSETransmitir.DataEmissao.Year,
                      this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day),
                RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
                Servico = GetServico(),
                Prestador = GetPrestador(),
                Tomador = GetTomador()
            };

            declaraca.InfDeclaracaoPrestacaoServico = dados;
            declaraca.Signature = Mivorio.PequenasEmpresas.Utils.XmlUtils.GetSignature<SignatureType>(declaraca, declaraca.InfDeclaracaoPrestacaoServico.Id, this.Certificado);
            return new tcDeclaracaoPrestacaoServico[]
            {
                    declaraca
            };

        }
        #endregion

        #region GetRps
        /// <summary>
        /// DataEmissao keeps only the date part of NFSETransmitir.DataEmissao, as Competencia does.
        /// </summary>
        private tcInfRps GetRps()
        {
            return new tcInfRps
            {
                Status = (sbyte)NFSETransmitir.Status,
                DataEmissao = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day),
                IdentificacaoRps = GetIdentificacaoRps()
            };
        }
        #endregion

        #region GetIdentificacaoRps
        /// <summary>
        /// Identifies the RPS by the note's number and series, with Tipo fixed at 1.
        /// </summary>
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = this.NFSETransmitir.Numero,
                Serie = this.NFSETransmitir.Serie,
                Tipo = (sbyte)1

            };
        }
        #endregion

        #region GetTomador
        /// <summary>
        /// Maps the taker. The Cpf/Cnpj choice uses the same length rule as GetCpfCnpj, written
        /// inline. The taker's CPFCNPJ must not be null, because its Length is read.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = this.NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = this.NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = this.NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    }
                },
                Endereco = new tcEndereco
                {
                    Endereco = this.NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = this.NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = this.NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = this.NFSETransmitir.Tomador.Endereco.CEP,
                    CodigoMunicipio = this.NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = this.NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato
                {
                    Telefone = this.NFSETransmitir.Tomador.Telefone,
                    Email = this.NFSETransmitir.Tomador.Email
                }
            };
        }
        #endregion

        #region GetPrestador
        /// <summary>
        /// Identifies the prestador inside the declaration; the lot and the queries build CpfCnpj
        /// through GetCpfCnpj in the same way.
        /// </summary>
        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = this.NFSETransmitir.Prestador.IM
            };
        }
        #endregion

        #region GetServico
        /// <summary>
        /// CodigoTributacaoMunicipio goes through int.Parse. An empty or non-numeric value throws
        /// FormatException while the lot is being built, before anything is sent.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = this.NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = int.Parse(this.NFSETransmitir.Servico.CodigoTributacaoMunicipio),
                CodigoCnae = this.NFSETransmitir.Servico.CodigoCnae,
                IssRetido = (sbyte)this.NFSETransmitir.Servico.IssRetido,
                ExigibilidadeISS = (sbyte)this.NFSETransmitir.Servico.ExigibilidadeIss,
                Discriminacao = this.NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = this.NFSETransmitir.Servico.ItemListaServico,
                Valores = GetTcValoresDeclaracaoServico()
            };
        }
        #endregion

        #region GetTcValoresDeclaracaoServico
        /// <summary>
        /// Copies the money values one to one; no totals or taxes are computed here.
        /// </summary>
        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = this.NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = this.NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = this.NFSETransmitir.Servico.ValorPis,
                ValorCofins = this.NFSETransmitir.Servico.ValorCofins,
                ValorInss = this.NFSETransmitir.Servico.ValorInss,
                ValorIr = this.NFSETransmitir.Servico.ValorIr,
                ValorCsll = this.NFSETransmitir.Servico.ValorCsll,
                ValorIss = this.NFSETransmitir.Servico.ValorIss,
                Aliquota = this.NFSETransmitir.Servico.Aliquota,
                DescontoIncondicionado = this.NFSETransmitir.Servico.DescontoIncondicionado,
            };
        }
        #endregion

        #region GetCpfCnpj
        /// <summary>
        /// Chooses the element by length: more than 11 characters is a Cnpj, 11 or fewer is a Cpf.
        /// A 14-digit CNPJ gives Cnpj and an 11-digit CPF gives Cpf. The test counts characters,
        /// not digits, so punctuation adds to the length.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }
        #endregion

        #region GetMensagensRetorno
        /// <summary>
        /// Collects service messages as Codigo mapped to text. Parsing happens only when the reply
        /// contains "MensagemRetorno"; otherwise the dictionary stays empty, which
        /// GetReturnTrasmitir reads as acceptance.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var MensagensRetornos = new Dictionary<string, string>();
            if (webMethodReturn.ToString().Contains("MensagemRetorno"))
            {
                IEnumerable<XElement> elementos = XDocumentUtils.ToXDocument
                    (webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

                foreach (XElement item in elementos)
                {
                    // A message is skipped when its Mensagem is blank or its Codigo is already a
                    // key. For repeated codes the first one wins, and Add never gets a duplicate
                    // key.
                    if (XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Mensagem", false)).Trim() != ("") && !MensagensRetornos.Keys.Contains(XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Codigo", false))))
                    {
                        // The value is Mensagem followed by the Correcao text, which the formatter
                        // passed to GetNodeValue prefixes with a line break and "Correção: ".
                        MensagensRetornos.Add(XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Codigo", false)),
                            XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Mensagem", false)) + XDocumentUtils.GetNodeValue(item, XDocumentUtils.ToXPathElement("Correcao", false), new Func<string, string>(value => "\r\nCorreção: " + value), false));
                    }
                }

            }

            return MensagensRetornos;
        }
        #endregion

        #region Initialize...
        // Initialize...
        protected override void InitializeParameters()
        {
            // These method names are SOAP action URIs. The lot status query uses ConsultaLoteRps,
            // while the invoice-by-RPS query in AguardaProcessamentoNfse writes its own URI
            // inline.
            ServiceName = "NfseWSService";
            TrasmitirWebServiceMethodName = "http://nfse.abase.com.br/NFSeWS/RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "http://nfse.abase.com.br/NFSeWS/ConsultaLoteRps";
            CancelarWebServiceMethodName = "http://nfse.abase.com.br/NFSeWS/CancelaNfse";
        }
        #endregion

        #region GetWsdl
        protected override string GetWsdl()
        {
            // Only Ambiente.Producao selects the production WSDL; any other value uses the test
            // WSDL.
            return (this.Ambiente == Ambiente.Producao) ? "https://nfse.abase.com.br/webservice_v2/nfsews.asmx?wsdl" : "http://testenfse.abase.com.br/webservice/nfsews.asmx?wsdl";
        }
        #endregion

        #region GetNFSERetorno
        /// <summary>
        /// Builds the result from a reply. Xml is the reply itself for queries, or when nothing was
        /// stored; otherwise it is the envelope kept in Xml by the send or cancel builders.
        /// XmlConsulta is always the reply. If building fails, for example while parsing messages,
        /// only Xml joined to the reply with " - " is returned.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = this.GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir == null ? "" : NFSETransmitir.Protocolo,
                    Xml = string.IsNullOrEmpty(this.Xml) || this.CurrentOperation == Operation.Consultar ? webMethodReturn.ToString() : this.Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = Xml + " - " + webMethodReturn.ToString()
                };
            }
        }
        #endregion

        #region GetWebMethodParams...
        /// <summary>
        /// Parâmetros da requisição Trasmitir
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building the envelope here also stores it in Xml for GetNFSERetorno.
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// Parâmetros da requisição Cancelar
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Parâmetros da requisição ConsultarSituacaoLoteRps
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new object[] { GetXmlConsultarSituacaoLoteRpsEnvio(dados) };
        }
        #endregion

        #region GetWebService
        /// <summary>
        /// Each call makes a new SoapWebService with the current WSDL and certificate, so every
        /// polling pass in AguardarProcessamentoLote gets its own instance.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapWebService(GetWsdl(), this.Certificado);
        }
        #endregion

        #region Metodos Públicos Webservice

        #region Consultar
        /// <summary>
        /// Consultar no webservice
        /// </summary>
        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            // Set before any request so that GetNFSERetorno reports the query reply rather than a
            // stored envelope.
            CurrentOperation = Operation.Consultar;
            // The reply goes through AguardaProcessamentoNfse, so only a lot with status "4" whose
            // invoice query contains CompNfse replaces the lot status reply with the invoice reply.
            object resposta = GetWebService().ExecuteMethod<object>(this.ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados));
            object retorno = AguardaProcessamentoNfse(resposta, dados);
            return GetNFSERetorno(retorno ?? resposta);
        }
        #endregion
        #endregion

    }
}
