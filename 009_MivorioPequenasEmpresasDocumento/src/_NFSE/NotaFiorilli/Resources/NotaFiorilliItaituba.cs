/*
 * Builds the XML requests that send, query and cancel service invoices (NFS-e) through a municipal
 * SOAP web service, and reads that service's replies. The base class calls the protected
 * overrides. Sending builds a signed one-RPS batch from NFSETransmitir, wraps it with credentials,
 * reads the returned protocol and then immediately queries the batch with it. Query and cancel
 * requests are wrapped in the same element-plus-credentials form. Shared instance state
 * (NFSETransmitir, Xml, CurrentOperation) carries data between these steps, so the query builder
 * depends on NFSETransmitir being filled first.
 */
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Linq;
using System.Security;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources
{
    /// <summary>
    /// Sealed variant of NotaEletronicaServico for one municipality; everything it adds is request
    /// building and reply parsing, while transport and the call sequence come from the base class.
    /// </summary>
    internal sealed class NotaFiorilliItaituba : NotaEletronicaServico
    {
        #region Construtores

        public NotaFiorilliItaituba(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) :
            base(certificado, ambiente, NFSEConfiguracao)
        { }

        #endregion Construtores

        #region Methods

        /// <summary>
        /// A new SoapItaitubaWebService is built on every call, using the configured or default
        /// WSDL address and the instance certificate.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapItaitubaWebService(this.GetWsdlFiorilliItaituba(), this.Certificado);
        }

        /// <summary>
        /// Fixed SOAP header text declaring data version 2.01 in the service namespace.
        /// </summary>
        private string GetnfseCabecMsg()
        {
            return "<cabecalho xmlns=\"http://ws.issweb.fiorilli.com.br/\" versao=\"1.00\">" +
                   "<versaoDados>2.01</versaoDados>" +
                   "</cabecalho>";
        }

        /// <summary>
        /// Builds the send request and leaves it in this.Xml, which GetNFSERetorno later returns in
        /// place of the service reply for non-query operations.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            // The batch holds exactly one RPS, matching QuantidadeRps = 1 and the single-element
            // array from GetListaRps. The batch Id is "Lote_" plus the invoice number, and the
            // signature below references it.
            var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "Lote_" + NFSETransmitir.Numero,

                    versao = "1.00",

                    QuantidadeRps = 1,

                    NumeroLote = this.NFSETransmitir.Numero,

                    CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Prestador.CPFCNPJ),

                    InscricaoMunicipal = (this.NFSETransmitir.Prestador.IM.Replace("-", "").PadLeft(9, '0')),

                    ListaRps = GetListaRps()
                }
            };

            // Runs before signing so that the serialized content, including the *Specified flags,
            // is fixed before the signature is computed over it.
            this.SetSpecifiedProperty(enviarLoteRpsEnvio);

            // Signs the whole envelope, using LoteRps.Id as the reference.
            enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.Id, this.Certificado);
            
            // Serializes with the nfse and xmldsig schema resources. The XML declaration is
            // removed because the result is embedded inside the wrapper element below.
            this.Xml = GetXml(enviarLoteRpsEnvio,
               Properties.Resources.Fiorilli_nfse, Properties.Resources.Fiorilli_xmldsig_core_schema20020212).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            var @string = new StringBuilder();

            @string.Append("<ws:recepcionarLoteRps xmlns=\"http://ws.issweb.fiorilli.com.br/\">");

            @string.Append(this.Xml);
            // The user name has '.', '/' and '-' removed (for example "12.345.678/0001-90" becomes
            // "12345678000190") and is then XML-escaped. The password is only escaped.
            @string.Append("<username xmlns=\"\">" + SecurityElement.Escape(this.NFSETransmitir.Usuario.Replace(".", string.Empty).Replace("/", string.Empty).Replace("-", string.Empty)) + "</username>");
            @string.Append("<password xmlns=\"\">" + SecurityElement.Escape(this.NFSETransmitir.Senha) + "</password>");

            @string.Append("</ws:recepcionarLoteRps>");

            this.Xml = @string.ToString();

            return this.Xml;
        }

        /// <summary>
        /// Builds the cancel request from the supplied data rather than from NFSETransmitir. The
        /// result is not stored in this.Xml.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The Id "cancel" is fixed and is the reference used by the signature; the
            // cancellation code is always 2. Here the municipal registration is sent as given,
            // without the padding used elsewhere.
            var cancelarNfseEnvio = new CancelarNfseEnvio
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

            this.SetSpecifiedProperty( cancelarNfseEnvio );

            // Only the Pedido element is signed, referencing InfPedidoCancelamento.Id.
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.Id, this.Certificado);

            var sb = new StringBuilder();

            sb.Append( "<cancelarNfse xmlns=\"http://ws.issweb.fiorilli.com.br/\">" );

            sb.Append( GetXml( cancelarNfseEnvio ).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "") );

            sb.Append( "<username xmlns=\"\">" + SecurityElement.Escape(dados.Usuario) + "</username>" );
            sb.Append( "<password xmlns=\"\">" + SecurityElement.Escape(dados.Senha) + "</password>" );

            sb.Append( "</cancelarNfse>" );

            return sb.ToString();
        }

        /// <summary>
        /// Pulls the first Protocolo element out of the reply and stores it in
        /// NFSETransmitir.Protocolo as well as returning it. Spaces are stripped, so "12 34"
        /// becomes "1234". When the reply text has no "Protocolo", the stored protocol is reset to
        /// null, which tells GetReturnTrasmitir not to query.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null && webMethodReturn.ToString().Contains("Protocolo"))
                {
                    var doc = new XmlDocument();

                    // The match uses the plain tag name, which is why GetReturnTrasmitir strips
                    // the ns2:/ns3: prefixes before calling.
                    doc.LoadXml(webMethodReturn.ToString());

                    var nodelist = doc.GetElementsByTagName("Protocolo");

                    this.NFSETransmitir.Protocolo = nodelist[0].InnerText.Replace(" ", "").Trim();
                }
                else
                {
                    this.NFSETransmitir.Protocolo = null;
                }
                return this.NFSETransmitir.Protocolo;
            }
            catch
            {
                // Any failure (non-XML text, for example) is rethrown as a plain Exception whose
                // message is the raw reply.
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Builds the batch query from the provider stored in NFSETransmitir plus the given
        /// protocol. Unlike the send and cancel requests it is not signed. The user name is escaped
        /// but not stripped of punctuation.
        /// </summary>
        private string GetConsultarLoteRpsEnvio( string protocolo )
        {
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Prestador.CPFCNPJ),

                    InscricaoMunicipal = (this.NFSETransmitir.Prestador.IM.Replace("-", "").PadLeft(9, '0'))
                },

                Protocolo = protocolo
            };

            var @string = new StringBuilder();

            var xml = GetXml(consultarLoteRpsEnvio).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            @string.Append( "<consultarLoteRps xmlns=\"http://ws.issweb.fiorilli.com.br/\">" );

            @string.Append( xml );

            @string.Append( "<username xmlns=\"\">" + SecurityElement.Escape(this.NFSETransmitir.Usuario) + "</username>" );

            @string.Append( "<password xmlns=\"\">" + SecurityElement.Escape(this.NFSETransmitir.Senha) + "</password>" );

            @string.Append( "</consultarLoteRps>" );

            return @string.ToString();
        }

        /// <summary>
        /// Chooses the element by string length: more than 11 characters gives Cnpj (a 14-digit
        /// value), otherwise Cpf (an 11-digit value). Punctuation counts toward the length, and a
        /// null argument throws.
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
        /// Builds the single RPS declaration. Its Id joins "RPS", number and series, so number 15
        /// with series "A" gives "RPS15A".
        /// </summary>
        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
            var declaracaoPrestacaoServico = new tcDeclaracaoPrestacaoServico();
            // Competencia keeps only the date part of DataEmissao. The enum-typed tax flags are
            // cast to their numeric codes.
            var infDeclaracaoPrestacaoServico = new tcInfDeclaracaoPrestacaoServico
            {
                Id = "RPS" + this.NFSETransmitir.Numero + this.NFSETransmitir.Serie,              

                Rps = this.GetRps(),

                Competencia = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day),

                RegimeEspecialTributacao = (sbyte)this.NFSETransmitir.RegimeEspecialTributacao,
                OptanteSimplesNacional = (sbyte)this.NFSETransmitir.OptanteSimplesNacional,
                IncentivoFiscal = (sbyte)this.NFSETransmitir.IncentivadorCultural,

                Servico = this.GetServico(),

                Prestador = this.GetPrestador(),

                Tomador = this.GetTomador()
            };
            
            declaracaoPrestacaoServico.InfDeclaracaoPrestacaoServico = infDeclaracaoPrestacaoServico;

            return new[]
            {
                declaracaoPrestacaoServico
            };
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
                Telefone = NFSETransmitir.Tomador.Telefone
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
            // The taker's municipal registration is optional: null stays null, otherwise dashes
            // are removed and it is left-padded to 9 digits, as with the provider.
            return new tcIdentificacaoTomador
            {
                InscricaoMunicipal = NFSETransmitir.Tomador.IM == null ? null : (NFSETransmitir.Tomador.IM.Replace("-", "").PadLeft(9, '0')),

                CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Tomador.CPFCNPJ)
            };
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            // Dashes are removed and the value is left-padded with zeros to 9 characters, so
            // "12-345" becomes "000012345". A null provider IM throws here.
            return new tcIdentificacaoPrestador
            {
                CpfCnpj = GetCpfCnpj(this.NFSETransmitir.Prestador.CPFCNPJ),

                InscricaoMunicipal = (this.NFSETransmitir.Prestador.IM.Replace("-", "").PadLeft(9, '0'))
            };
        }

        private tcInfRps GetRps()
        {
            // The emission date is truncated to midnight. RPS type is fixed at 1 in
            // GetIdentificacaoRps.
            return new tcInfRps
            {
                Status = (sbyte)NFSETransmitir.Status,

                DataEmissao = new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day),

                IdentificacaoRps = GetIdentificacaoRps()
            };
        }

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
            // The service item code is left-padded to 5 characters, so "1.01" becomes "01.01". The
            // provider's municipality is used for both CodigoMunicipio and MunicipioIncidencia.
            var dadosServico = new tcDadosServico
                               {
                                   Valores = GetTcValoresDeclaracaoServico(),

                                   IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,

                                   ItemListaServico = (NFSETransmitir.Servico.ItemListaServico.PadLeft(5, '0')),

                                   CodigoCnae = NFSETransmitir.Servico.CodigoCnae,

                                   CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,

                                   Discriminacao = NFSETransmitir.Servico.Discriminacao,

                                   CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,

                                   ExigibilidadeISS = (sbyte)NFSETransmitir.NaturezaOperacao,

                                   MunicipioIncidencia = NFSETransmitir.Prestador.CodigoMunicipio
                               };

            // ResponsavelRetencao is only set when the numeric IssRetido value is not 2, and it
            // then takes that same numeric value.
            if ((sbyte)NFSETransmitir.Servico.IssRetido != 2)
            {
                //Pegando valores de acordo com a enum IssRetido
                dadosServico.ResponsavelRetencao = (sbyte) NFSETransmitir.Servico.IssRetido;
            }
            
            return dadosServico;
        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
            return new tcValoresDeclaracaoServico
            {
                ValorServicos = NFSETransmitir.Servico.ValorServico,

                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,

                ValorPis      = NFSETransmitir.Servico.ValorPis,

                ValorCofins    = NFSETransmitir.Servico.ValorCofins,

                ValorInss      = NFSETransmitir.Servico.ValorInss,

                ValorIr        = NFSETransmitir.Servico.ValorIr,

                ValorCsll      = NFSETransmitir.Servico.ValorCsll,

                ValorIss       = NFSETransmitir.Servico.ValorIss,

                Aliquota = NFSETransmitir.Servico.Aliquota * 100,

                DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
            };
        }
        
        /// <summary>
        /// Turns a reply into a code-to-message map. A value that is already a
        /// Dictionary&lt;string, string&gt; is returned as is.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>) webMethodReturn;

            var listaMensagens = new Dictionary<string, string>();

            var xdoc = XDocumentUtils.ToXDocument(webMethodReturn);

            // Selects every MensagemRetorno element under the root; the flag passed to
            // ToXPathElement controls how deep the search goes.
            var xelements = xdoc.Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));

            foreach (var xelement in xelements)
            {
                var codigo = xelement.GetNodeValue("Codigo".ToXPathElement(false));
                // The Correcao value is passed through a lambda that prefixes it with a line break
                // and "Correção: " before it is appended to the message.
                var mensagem = xelement.GetNodeValue("Mensagem".ToXPathElement(false))
                    + xelement.GetNodeValue("Correcao".ToXPathElement(false), value => "\r\nCorreção: " + value);
                // Repeated codes are merged into one entry with their messages separated by
                // "\r\n", so no message is lost to duplicate keys.
                listaMensagens[codigo] = listaMensagens.ContainsKey(codigo) ? listaMensagens[codigo] + "\r\n" + mensagem : mensagem;
            }

            return listaMensagens;
        }

        /// <summary>
        /// A non-empty configured EnderecoWsdl takes precedence. A null configuration or an empty
        /// address falls back to the environment default from GetWsdl.
        /// </summary>
        private string GetWsdlFiorilliItaituba() 
        {           
            return String.IsNullOrEmpty(this.ConfiguracaoNFSe?.EnderecoWsdl) 
                ? this.GetWsdl() 
                : this.ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Sends the batch query for a just-received protocol and returns the raw string reply.
        /// </summary>
        private object AguardarProcessamentoLote(string protocolo)
        {
            var minutos = 0;

            object resposta = null;

            // Switched to Consultar before the call so that GetNFSERetorno returns this query's
            // reply instead of the stored send request.
            this.CurrentOperation = Operation.Consultar;

            // Both branches of the conditional give 12000, so the wait passed to WaitAndExecute is
            // the same on every call.
            resposta = Mivorio.PequenasEmpresas.Utils.ThreadUtils.WaitAndExecute(() =>
                GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, this.GetConsultarLoteRpsEnvio(protocolo)), minutos == 0 ? 12000 : 12000);
            minutos++;
            return resposta;
        }

        #endregion Methods

        #region Protected Methods

        /// <summary>
        /// Production uses the municipal server; any other Ambiente value uses the test server.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                       ? "http://itaituba.tributosmunicipais.net:8110/IssWeb-ejb/IssWebWS/IssWebWS?wsdl"
                       : "http://fi1.fiorilli.com.br:5663/IssWeb-ejb/IssWebWS/IssWebWS?wsdl";
        }
        /// <summary>
        /// These names are the web methods the base class calls. The query name is also used
        /// directly in AguardarProcessamentoLote.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "IssWebWS";
            TrasmitirWebServiceMethodName = "recepcionarLoteRps";
            ConsultarWebServiceMethodName = "ConsultarLoteRps";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        /// <summary>
        /// Turns a reply into an NFSERetorno. Replies that cannot be parsed as XML end up in the
        /// catch branch.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
             NFSERetorno nFSERetorno;
            try
            {
                var xelements = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));

                nFSERetorno = new NFSERetorno
                {
                    Mensagens = this.GetMensagensRetorno(webMethodReturn),

                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",

                    Xml = !string.IsNullOrEmpty(Xml) &&
                          CurrentOperation != Operation.Consultar ||
                          GetMensagensRetorno(webMethodReturn).Count > 0
                              ? Xml
                              : webMethodReturn.ToString()
                };
                return nFSERetorno;
            }
            catch
            {
                // The fallback has no messages or protocol; it holds the raw reply followed by the
                // stored request Xml.
                nFSERetorno = new NFSERetorno
                {                    
                    Xml = webMethodReturn.ToString() + Xml
                };
                
                return nFSERetorno;
            }
        }
        
        /// <summary>
        /// After sending, a reply carrying a protocol leads straight to a batch query, and that
        /// query's reply becomes the result. A reply without one is returned with its prefixes
        /// removed.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // This starts as "" rather than null, so a null reply still leads to
            // AguardarProcessamentoLote, with an empty protocol.
            var protocolo = "";

            if (webMethodReturn != null)
            {
                // Removing the ns2:/ns3: prefixes lets GetProtocolo find Protocolo by its plain
                // tag name.
                webMethodReturn = webMethodReturn.ToString().Replace("ns3:","").Replace("ns2:","");
                protocolo = this.GetProtocolo(webMethodReturn);
            }
            
            if (protocolo != null)
            {
                return this.AguardarProcessamentoLote(protocolo);
            }
            else
            {
                return webMethodReturn;
            }
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]
            {
                this.GetXmlCancelarNfseEnvio(dados)
            };
        }

        /// <summary>
        /// The query builder reads the provider and credentials from NFSETransmitir, so they are
        /// copied in from the query data first. A new NFSETransmitir is created when none exists,
        /// and any existing one is overwritten in these four fields.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
               
            NFSETransmitir.Protocolo   = dados.Protocolo;
            NFSETransmitir.Prestador   = dados.Prestador;
            NFSETransmitir.Usuario     = dados.Usuario;
            NFSETransmitir.Senha       = dados.Senha;

            return new object[]
           {
               this.GetConsultarLoteRpsEnvio(dados.Protocolo)
           };
        }

        /// <summary>
        /// Building the send request also stores it in this.Xml as a side effect.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[]
            {
                this.GetXmlEnviarLoteRpsEnvio()
            };
        }

        #endregion Protected Methods
    }
}
