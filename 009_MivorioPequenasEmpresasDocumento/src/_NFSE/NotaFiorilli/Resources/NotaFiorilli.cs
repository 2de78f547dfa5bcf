/*
 * Builds, signs and sends NFS-e service-invoice requests to a SOAP web service, and turns its XML
 * replies into NFSERetorno results. For a transmission, GetWebMethodParamsTransmitir assembles a
 * one-RPS batch from the inherited NFSETransmitir through the GetListaRps helper chain, signs it
 * with the certificate, serializes it and wraps it with credentials in a recepcionarLoteRps
 * element. GetReturnTrasmitir then reads the Protocolo from the reply and, when one is found,
 * queries the batch after a wait. Consultation and cancellation build their own request bodies in
 * the same wrapper pattern. State is shared through the inherited NFSETransmitir, Xml and
 * CurrentOperation members, so the consult path refills NFSETransmitir before building its
 * message, and GetNFSERetorno reads the Xml and CurrentOperation values left by earlier steps.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Exceptions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Filtro;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Interface;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using System.Xml.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources
{
    /// <summary>
    /// Fills in the NotaEletronicaServico hooks: web service, WSDL address, operation names,
    /// request parameters and reply parsing.
    /// </summary>
    internal sealed class NotaFiorilli : NotaEletronicaServico
    {
        public NotaFiorilli(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao) { }

        protected override IWebService GetWebService()
        {
            // The address comes from GetWsdlFiorilli, so a configured EnderecoWsdl takes
            // precedence over the per-environment default from GetWsdl.
            return new SoapWebService(GetWsdlFiorilli(), Certificado);
        }

        private string GetnfseCabecMsg()
        {
            return @"<cabecalho xmlns=""http://ws.issweb.fiorilli.com.br/"" versao=""1.00""><versaoDados>2.01</versaoDados></cabecalho>";
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            // The batch carries exactly one RPS, so QuantidadeRps is 1, and NumeroLote reuses the
            // RPS number; for Numero 57 the Id is "Lote_57", which the signature below references.
            var EnviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "Lote_" + NFSETransmitir.Numero,
                    versao = "1.00",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,

                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),

                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            // Runs before the signature is computed, so whatever it changes on the object graph is
            // part of the signed content.
            SetSpecifiedProperty(EnviarLoteRpsEnvio);

            // The signature references LoteRps.Id and is attached to the root request object.
            EnviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(EnviarLoteRpsEnvio, EnviarLoteRpsEnvio.LoteRps.Id, Certificado);

            // The XML declaration is removed because this document is embedded inside the
            // operation element below, and a declaration in the middle of a document is not valid
            // XML.
            Xml = GetXml(EnviarLoteRpsEnvio, Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.Fiorilli_nfse, Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Resources.Fiorilli_xmldsig_core_schema20020212).Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", "");

            var soapMensagem = new StringBuilder();
            soapMensagem.Append(@"<ws:recepcionarLoteRps xmlns=""http://ws.issweb.fiorilli.com.br/"">");
            soapMensagem.Append(Xml);
            // Dots, slashes and hyphens are removed from the user name, so "12.345.678/0001-90" is
            // sent as "12345678000190"; the empty xmlns keeps username and password out of the
            // wrapper's default namespace.
            soapMensagem.Append(@"<username xmlns="""">" + NFSETransmitir.Usuario.Replace(".", "").Replace("/", "").Replace("-", "") + @"</username>");
            soapMensagem.Append(@"<password xmlns="""">" + NFSETransmitir.Senha + "</password>");
            soapMensagem.Append("</ws:recepcionarLoteRps>");


            // Xml now holds the whole request body; GetNFSERetorno returns it as the result's Xml
            // unless the reply replaces it.
            Xml = soapMensagem.ToString();
            return Xml;
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The cancel request is keyed by the NFS-e Numero plus the issuer's CPF/CNPJ,
            // municipal registration and municipality code; CodigoCancelamento is fixed at 2 and
            // "cancel" is the Id the signature points to.
            var CancelarNfseEnvio = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "cancel",
                        CodigoCancelamento = 2,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            InscricaoMunicipal = dados.Prestador.IM,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            Numero = dados.Numero
                        }
                    }
                }
            };

            SetSpecifiedProperty(CancelarNfseEnvio);

            // Here the signature is placed on Pedido rather than on the root and references
            // InfPedidoCancelamento.Id.
            CancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(CancelarNfseEnvio.Pedido, CancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, Certificado);

            var xmlSoap = new StringBuilder();

            xmlSoap.Append(@"<cancelarNfse xmlns=""http://ws.issweb.fiorilli.com.br/"">");
            // Unlike the transmission request, GetXml is called without schema resources; user
            // name and password are then inserted exactly as given.
            xmlSoap.Append(GetXml(CancelarNfseEnvio).Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", ""));
            xmlSoap.Append(@"<username xmlns="""">" + dados.Usuario + @"</username>");
            xmlSoap.Append(@"<password xmlns="""">" + dados.Senha + "</password>");
            xmlSoap.Append("</cancelarNfse>");

            return xmlSoap.ToString();
        }

        /// <summary>
        /// Stores the space-free text of the first Protocolo element in NFSETransmitir.Protocolo
        /// and returns it; a reply whose text lacks "Protocolo" yields null, which
        /// GetReturnTrasmitir reads as "nothing to wait for". Any failure while parsing is rethrown
        /// with the raw reply as the message, so the caller sees the server's text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // The test is a plain substring match on the whole reply, so the word anywhere in
                // the text, not only as a tag, leads into the XML parsing branch.
                if (webMethodReturn != null && webMethodReturn.ToString().Contains("Protocolo"))
                {
                    var xmlDoc = new XmlDocument(); //Create an XML document object
                    xmlDoc.LoadXml(webMethodReturn.ToString());

                    // GetElementsByTagName matches the qualified name, which is why
                    // GetReturnTrasmitir strips the ns2:/ns3: prefixes before calling this method.
                    XmlNodeList elements = xmlDoc.GetElementsByTagName("Protocolo");

                    // If the substring was present but no such element exists, elements[0] is null
                    // and the resulting exception is turned into the rethrow below.
                    NFSETransmitir.Protocolo = elements[0].InnerText.Replace(" ", "").Trim();
                }
                else
                {
                    NFSETransmitir.Protocolo = null;
                }

                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
            }

            /// <summary>
            /// Builds the batch query from the issuer's identification and the protocol; this
            /// request is serialized without a signature.
            /// </summary>
            private string GetConsultarLoteRpsEnvio(string protocolo)
        {

            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                },

                Protocolo = protocolo
            };

            var texto = (GetXml(consultarLoteRpsEnvio).Replace(@"<?xml version=""1.0"" encoding=""utf-8""?>", ""));

            var soapMensagem = new StringBuilder();
            soapMensagem.Append(@"<consultarLoteRps xmlns=""http://ws.issweb.fiorilli.com.br/"">");
            soapMensagem.Append(texto);
            soapMensagem.Append(@"<username xmlns="""">" + NFSETransmitir.Usuario + @"</username>");
            soapMensagem.Append(@"<password xmlns="""">" + NFSETransmitir.Senha + "</password>");
            soapMensagem.Append("</consultarLoteRps>");

            return soapMensagem.ToString();

        }

        /// <summary>
        /// The choice depends only on string length: 14 digits become Cnpj and 11 become Cpf, so
        /// the value is expected without punctuation, which would count toward the length.
        /// </summary>
        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            return new tcCpfCnpj
            {
                ItemElementName = cpfCnpj.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf,
                Item = cpfCnpj
            };
        }

        /// <summary>
        /// Returns a single-element array; the declaration Id joins number and series, so Numero 57
        /// and Serie "A" give "RPS57A".
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            var tcDeclaracaoPrestacaoServico = new tcDeclaracaoPrestacaoServico();

            var tcInfDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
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

            tcDeclaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico = tcInfDeclaracaoPrestacaoServico;

            return new[] { tcDeclaracaoPrestacaoServico };

        }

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
            };
        }

        private tcEndereco GetEndereco()
        {
            return new tcEndereco()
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
            return new tcIdentificacaoTomador()
            {
                InscricaoMunicipal = NFSETransmitir.Tomador.IM == null ? null: NFSETransmitir.Tomador.IM.Replace("-",""),
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Tomador.CPFCNPJ)
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcInfRps GetRps()
        {
            return new tcInfRps()
            {
                Status = (sbyte)NFSETransmitir.Status,
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day),
                IdentificacaoRps = GetIdentificacaoRps()
            };
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps()
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1
            };
        }

        private tcDadosServico GetServico()
        {
            var servico = new tcDadosServico
            {
                Valores = GetTcValoresDeclaracaoServico(),
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.PadLeft(5, '0'),
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                ExigibilidadeISS = (sbyte)NFSETransmitir.NaturezaOperacao,
                MunicipioIncidencia = NFSETransmitir.Prestador.CodigoMunicipio
            };

            // ResponsavelRetencao is filled only when ISS is withheld, reusing the numeric value
            // of IssRetido; otherwise it stays unset.
            if ((int)NFSETransmitir.Servico.IssRetido != (int)IssRetido.IssNaoRetido)
            {
                servico.ResponsavelRetencao = (sbyte)NFSETransmitir.Servico.IssRetido;
            }

            return servico;
        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
            return new tcValoresDeclaracaoServico()
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorPis = NFSETransmitir.Servico.ValorPis,
                ValorCofins = NFSETransmitir.Servico.ValorCofins,
                ValorInss = NFSETransmitir.Servico.ValorInss,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                ValorCsll = NFSETransmitir.Servico.ValorCsll,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                Aliquota = NFSETransmitir.Servico.Aliquota * 100,
                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
            };
        }

        /// <summary>
        /// A dictionary that is already built is passed through unchanged. Otherwise each
        /// MensagemRetorno becomes a pair whose key is Codigo and whose value is Mensagem, with a
        /// "Correção" line added when Correcao is present. Messages with the same Codigo are joined
        /// on new lines.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>)webMethodReturn;

            var mensagens = new Dictionary<string, string>();
            var elements = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

            foreach (XElement element in elements)
            {
                var codigo = XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Codigo", false));
                var mensagem = XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Mensagem", false)) + XDocumentUtils.GetNodeValue(element, XDocumentUtils.ToXPathElement("Correcao", false), (v) => "\r\nCorreção: " + v);
                mensagens[codigo] = mensagens.ContainsKey(codigo) ? mensagens[codigo] + "\r\n" + mensagem : mensagem;
            }

            return mensagens;
            }

            private string GetWsdlFiorilli()
        {
            // The null-conditional covers a missing configuration, so both a null ConfiguracaoNFSe
            // and an empty address fall back to GetWsdl.
            return (string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() : ConfiguracaoNFSe.EnderecoWsdl);
        }

        private object AguardarProcessamentoLote(string protocolo)
        {
            int val = 0;
            object res = null;

            // Set before the query so that GetNFSERetorno treats the reply that follows as a
            // consult result.
            CurrentOperation = Operation.Consultar;

            // Runs the consult operation through ThreadUtils.WaitAndExecute with a wait argument
            // of 12000, using the same query body that GetWebMethodParamsConsultar produces.
            res = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, GetConsultarLoteRpsEnvio(protocolo)), val == 0 ? 12000 : 12000);
            val += 1;

            return res;
        }

        protected override string GetWsdl()
        {
            // Production uses one endpoint; every other Ambiente value uses the second.
            return (Ambiente == Ambiente.Producao ? "https://nfsews.assis.sp.gov.br/IssWeb-ejb/IssWebWS/IssWebWS?wsdl" : "http://fi1.fiorilli.com.br:5663/IssWeb-ejb/IssWebWS/IssWebWS?wsdl");
        }

        protected override void InitializeParameters()
        {
            // These names are the operation names the base class invokes;
            // ConsultarWebServiceMethodName is also used directly by AguardarProcessamentoLote.
            ServiceName = "IssWebWS";
            TrasmitirWebServiceMethodName = "recepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }


        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                var elements = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", true));

                // Xml is the reply text only when the reply has no messages and either no request
                // was stored or the current operation is a consult; for example, a transmission
                // reply with errors keeps the request body sent, while a clean consult reply is
                // returned as is.
                NFSERetorno saida = new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = (NFSETransmitir != null ? NFSETransmitir.Protocolo : ""),
                    Xml = (string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar) && GetMensagensRetorno(webMethodReturn).Count == 0 ? webMethodReturn.ToString() : Xml
                };
                return saida;
            }
            catch
            {
                // When the reply cannot be read as XML, the result carries no messages, only the
                // reply text followed by any stored request.
                NFSERetorno saida = new NFSERetorno
                {
                    Xml = webMethodReturn.ToString() + Xml
                };
                return saida;
            }
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            string protocolo = "";

            if (webMethodReturn != null)
            {
                // The prefixes are removed so that the tag-name lookup in GetProtocolo can find
                // Protocolo; from here on the reply is handled as a string.
                webMethodReturn = webMethodReturn.ToString().Replace("ns3:", "").Replace("ns2:", "");

                protocolo = GetProtocolo(webMethodReturn);
            }

            // With a protocol, the delayed consult's reply replaces the transmission reply; when
            // GetProtocolo returned null, the prefix-stripped reply is passed on instead.
            if (protocolo != null)
            {
                return AguardarProcessamentoLote(protocolo);
            }

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // A consult can run without a prior transmission, so NFSETransmitir is created and
            // filled here, because GetConsultarLoteRpsEnvio reads the issuer and credentials from
            // it and GetNFSERetorno reports its Protocolo.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;

            return new object[] { GetConsultarLoteRpsEnvio(dados.Protocolo) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // The whole signed SOAP body is passed as the only operation argument, and building it
            // also stores it in Xml.
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }
    }
}
