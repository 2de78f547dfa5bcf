/*
 * Builds, signs and sends NFS-e requests for the Joinville city web service, and reads its
 * replies. Transmission builds one signed RPS inside a signed lot (GetXmlEnviarLoteRpsEnvio
 * through GetListaRps and its helpers). GetReturnTrasmitir then polls the lot query with the
 * protocol from the reply until the lot answer arrives. Cancel and query build their own request
 * XML the same way. Replies are turned into an NFSERetorno whose messages are keyed by their
 * Codigo. The inherited NFSETransmitir object carries the input data and the protocol across these
 * steps, and the Xml field keeps the last request built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville
{
	/// <summary>
	/// Operações relacionadas a NFS-e da prefeitura de Joinville.
	/// </summary>
    internal sealed class NotaNfseJoinville : NotaEletronicaServico
	{
		/// <summary>
		/// Lot-status operation name used only by the polling loop; it is filled in by
		/// InitializeParameters.
		/// </summary>
		private string ConsultarSituacaoWebServiceMethodName;
        private string numeroAutorizacaoEnvio = "";

        public NotaNfseJoinville(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, DocumentosEletronicos.Resources.Enums.Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
		{
		}

		#region Métodos Privados

		/// <summary>
		/// Polls the lot query with the given protocol and the prestador and credentials from
		/// NFSETransmitir, and returns the first reply that is a lot answer.
		/// </summary>
		private object AguardarProcessamentoLote(string protocolo)
		{
			object webMethodReturn = null;

			NFSEConsultar dados = new NFSEConsultar();
			dados.Protocolo = protocolo;
			dados.Prestador = NFSETransmitir.Prestador;
			dados.Senha = NFSETransmitir.Senha;
			dados.Usuario = NFSETransmitir.Usuario;

			do
			{
				// Each pass creates a new web service through GetWebService and rebuilds the query
				// XML. The loop has no attempt limit of its own. It exits only once the reply text
				// contains ConsultarLoteRpsResposta, so any other reply, such as a fault, causes
				// another pass.
				webMethodReturn = Utils.ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>(ConsultarSituacaoWebServiceMethodName, GetXmlConsultarSituacaoLoteRpsEnvio(dados)), 1000);
			} while (!webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"));

			return webMethodReturn;
		}

		protected override object GetReturnTrasmitir(object webMethodReturn)
		{
			Dictionary<string, string> mensagensRetorno = GetMensagensRetorno(webMethodReturn);

			// An empty message dictionary means the lot was accepted, so the protocol is extracted
			// and polled. Any message returns the raw reply unchanged, without polling.
			if (mensagensRetorno.Count == 0)
				return AguardarProcessamentoLote(GetProtocolo(webMethodReturn));
            else
				return webMethodReturn;
		}

		/// <summary>
		/// Gera o xml para o método ConsultarSituacaoLote.
		/// </summary>
		/// <param name="dados"> Parâmetros necessários para montar o objeto ConsultarLoteRpsEnvio </param>
		/// <returns> xml </returns>
		private string GetXmlConsultarSituacaoLote(NFSEConsultar dados)
		{
			// A non-empty protocol is copied into NFSETransmitir, creating it if needed, so that
			// GetNFSERetorno can report it later.
			if (!String.IsNullOrEmpty(dados.Protocolo))
			{
				if (NFSETransmitir == null)
					NFSETransmitir = new NFSETransmitir();

				NFSETransmitir.Protocolo = dados.Protocolo;
			}

			// Despite the method name, this builds a ConsultarNfseRpsEnvio query that looks up one
			// RPS by its number and series. It therefore needs dados.identificacaoRps and
			// dados.Prestador to be set.
			ConsultarNfseRpsEnvio consultar = new ConsultarNfseRpsEnvio
			{
				IdentificacaoRps = new tcIdentificacaoRps
				{
					Numero = dados.identificacaoRps.Numero,
					Serie = dados.identificacaoRps.Serie,
					Tipo = 1
				},
				Prestador = new tcIdentificacaoPessoaEmpresa
				{
					CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ)
				}
			};

			string xmlConsultar = GetXml(consultar);
			// The UTF-8 XML declaration is stripped so the request can be passed as an embedded
			// string; the other request builders do the same.
			xmlConsultar = xmlConsultar.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

			return xmlConsultar;
		}

		private string GetXmlConsultarSituacaoLoteRpsEnvio(NFSEConsultar dados)
		{
			// Same protocol hand-off as in GetXmlConsultarSituacaoLote.
			if (!String.IsNullOrEmpty(dados.Protocolo))
			{
				if (NFSETransmitir == null)
					NFSETransmitir = new NFSETransmitir();

				NFSETransmitir.Protocolo = dados.Protocolo;
			}

			// This query identifies the lot only by prestador (CPF/CNPJ and municipal
			// registration) and protocol.
			var consultar = new ConsultarLoteRpsEnvio
			{
				Prestador = new tcIdentificacaoPessoaEmpresa
				{
					CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
					InscricaoMunicipal = dados.Prestador.IM
				},
				Protocolo = dados.Protocolo
			};

			var xmlConsultar = GetXml(consultar);
			xmlConsultar = xmlConsultar.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

			return xmlConsultar;
		}

		/// <summary>
		/// Gera o xml para o método EnviarLoteRpsEnvio
		/// </summary>
		private string GetXmlEnviarLoteRpsEnvio()
        {
            // Always sends exactly one RPS per lot. The lot number is the RPS number, and the lot
            // Id is the fixed string "lote".
            var enviarLote = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    Id = "lote",
                    versao = "2.04",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Prestador = new tcIdentificacaoPessoaEmpresa
                    {
                        CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                        InscricaoMunicipal = NFSETransmitir.Prestador.IM
                    },
                    ListaRps = GetListaRps()
                }
            };

            // The lot is signed after ListaRps is built, so the lot signature covers the RPS that
            // GetListaRps has already signed. The Id passed here must match LoteRps.Id.
            enviarLote.Signature = Utils.XmlUtils.GetSignature(enviarLote, enviarLote.LoteRps.Id, Certificado);

            // The request is serialized with two schema resources and also stored in Xml, which
            // GetNFSERetorno returns as the sent document.
            Xml = GetXml(enviarLote, Properties.Resources.anchieta_nfse, Properties.Resources.anchieta_xmldsig_core_schema20020212);

            return Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // The signed element's Id is "NF" plus the note number, for example number 123 gives
            // "NF123". TipoCancelamento is cast to sbyte to fill CodigoCancelamento.
            CancelarNfseEnvio cancelar = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        Id = "NF" + dados.Numero,
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            CpfCnpj = GetCpfCnpj(dados.Prestador.CPFCNPJ),
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        },
                        CodigoCancelamento = (sbyte)dados.TipoCancelamento
                    }
                }
            };

            // The signature is attached to Pedido and refers to InfPedidoCancelamento by its Id.
            cancelar.Pedido.Signature = Utils.XmlUtils.GetSignature(cancelar.Pedido, cancelar.Pedido.InfPedidoCancelamento.Id, Certificado);

            Xml = GetXml(cancelar);
            Xml = Xml.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            return Xml;
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // Parsing happens before the null check below, so a reply that cannot be parsed
                // falls into the catch.
                var mensagens = Utils.XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));               
                // The protocol is read only when the reply has no MensagemRetorno elements. It is
                // stored in NFSETransmitir as well as returned, and a reply with messages yields
                // an empty string.
                if (webMethodReturn != null && mensagens.Count() == 0)
                {
                    NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                    return NFSETransmitir.Protocolo;
                }
                else
                {
                    return "";
                }
            }
            catch
            {
                // Any failure is rethrown as a plain Exception whose message is the raw reply
                // text.
                throw new Exception(webMethodReturn.ToString());
            }
           
        }

        /// <summary>
        /// Plain text extraction of the first element with that exact name. Only the literal
        /// "&lt;name&gt;" is matched, so a tag with attributes or a namespace prefix returns
        /// string.Empty.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (string.IsNullOrEmpty(xml) == false && xml.Contains("<" + name + ">"))
                {
                    // Example with name "Protocolo" and xml "<r><Protocolo>123</Protocolo></r>".
                    // Cutting up to the opening tag leaves "<Protocolo>123</Protocolo></r>".
                    // Cutting from the closing tag leaves "<Protocolo>123", and removing the
                    // opening tag returns "123".
                    string tagProtocolo = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    tagProtocolo = tagProtocolo.Remove(tagProtocolo.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");

                    return tagProtocolo;
                };
            }


            return string.Empty;
        }

        private tcDeclaracaoPrestacaoServico[] GetListaRps()
        {
			// The declaration Id is "RPS" plus the number plus the series, for example number 15
			// and series "A" give "RPS15A". The signature is computed only after
			// InfDeclaracaoPrestacaoServico has been assigned, because it refers to that Id.
			tcDeclaracaoPrestacaoServico rps = new tcDeclaracaoPrestacaoServico();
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
                TomadorServico = GetTomador()
            };

	        rps.InfDeclaracaoPrestacaoServico = infDeclaracaoPrestacaoServico;
            rps.Signature = Utils.XmlUtils.GetSignature(rps, rps.InfDeclaracaoPrestacaoServico.Id, Certificado);

            return new[] { rps };
        }

        private tcInfRps GetRps()
        {
            // DataEmissao is rebuilt from year, month and day, so the time of day is dropped.
            // Competencia in GetListaRps is built the same way.
            return new tcInfRps { 
                Status = (sbyte)NFSETransmitir.Status, 
                DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day), 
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

        private tcDadosTomador GetTomador()
        {
            // The tomador document is typed by length: more than 11 characters is tagged Cnpj,
            // otherwise Cpf. A null CPFCNPJ, Endereco or UF throws here.
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoPessoaEmpresa
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11) ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    },
                },

                Item = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = NFSETransmitir.Tomador.Endereco.CEP,
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF.GetEnumMemberWithMember<tsUf>()
                },

                Contato = new tcContato
                {
                    ItemsElementName = new[] { ItemsChoiceType3.Telefone, ItemsChoiceType3.Email },
                    Items = new[] { NFSETransmitir.Tomador.Telefone, NFSETransmitir.Tomador.Email }
                }
            };
        }

        private tcIdentificacaoPessoaEmpresa GetPrestador()
        {
            return new tcIdentificacaoPessoaEmpresa
            {
                CpfCnpj = GetCpfCnpj(NFSETransmitir.Prestador.CPFCNPJ),
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        private tcDadosServico GetServico()
        {
            // ItemListaServico has its dots removed, is passed to SetZerosEsquerda(4) and gets an
            // "Item" prefix, and the result is parsed as a tsItemListaServico name. For example,
            // "1.05" becomes "105" before SetZerosEsquerda. A result that matches no member makes
            // Enum.Parse throw ArgumentException.
            var dados = new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = (tsItemListaServico)Enum.Parse(typeof(tsItemListaServico), "Item" + NFSETransmitir.Servico.ItemListaServico.Replace(".", "").SetZerosEsquerda(4)),
                Valores = GetTcValoresDeclaracaoServico()
            };

            return dados;
        }

        private tcValoresDeclaracaoServico GetTcValoresDeclaracaoServico()
        {
	        // ValorServicos is always written. The other amounts are written only when their
	        // matching Specified flag below is true.
	        var valores = new tcValoresDeclaracaoServico
	        {
		        ValorServicos = NFSETransmitir.Servico.ValorServico,
		        ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
		        ValorPis = NFSETransmitir.Servico.ValorPis,
		        ValorCofins = NFSETransmitir.Servico.ValorCofins,
		        ValorInss = NFSETransmitir.Servico.ValorInss,
		        ValorIr = NFSETransmitir.Servico.ValorIr,
		        ValorCsll = NFSETransmitir.Servico.ValorCsll,
		        ValorIss = NFSETransmitir.Servico.ValorIss,
		        Aliquota = NFSETransmitir.Servico.Aliquota,
		        DescontoIncondicionado = NFSETransmitir.Servico.DescontoIncondicionado
	        };

	        // Zero or negative amounts leave their flag false, so those elements are left out of
	        // the XML.
	        valores.ValorDeducoesSpecified = NFSETransmitir.Servico.ValorDeducoes > 0;
	        valores.ValorPisSpecified = NFSETransmitir.Servico.ValorPis > 0;
	        valores.ValorCofinsSpecified = NFSETransmitir.Servico.ValorCofins > 0;
	        valores.ValorInssSpecified = NFSETransmitir.Servico.ValorInss > 0;
	        valores.ValorIrSpecified = NFSETransmitir.Servico.ValorIr > 0;
	        valores.ValorCsllSpecified = NFSETransmitir.Servico.ValorCsll > 0;
	        // ISS value is also left out for the MEISimplesNacional regime, even when it is
	        // positive.
	        valores.ValorIssSpecified = NFSETransmitir.Servico.ValorIss > 0 && NFSETransmitir.RegimeEspecialTributacao != _NFSE.Resources.Enums.RegimeEspecialTributacao.MEISimplesNacional;
	        valores.AliquotaSpecified = NFSETransmitir.Servico.Aliquota > 0;
	        valores.DescontoIncondicionadoSpecified = NFSETransmitir.Servico.DescontoIncondicionado > 0;

	        return valores;
        }

        private tcCpfCnpj GetCpfCnpj(string cpfCnpj)
        {
            // More than 11 characters is tagged as Cnpj, otherwise Cpf, so a 14-digit CNPJ and an
            // 11-digit CPF are told apart by length alone. A null argument throws
            // NullReferenceException.
            return new tcCpfCnpj { ItemElementName = (cpfCnpj.Length > 11) ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf, Item = cpfCnpj };
        }

        #endregion

        #region Métodos Protegidos

        // Método que serve para pegar o caminho/endereço do webservice com base no ambiente que está sendo utilizado.
        protected override void InitializeParameters()
        {
            // Each operation name is the WSDL address with the trailing
            // "NotaFiscal/Servicos.asmx?wsdl" removed, followed by the operation element name. It
            // therefore follows the same environment choice as GetWsdl.
            ServiceName = "Servicos";
            TrasmitirWebServiceMethodName = GetWsdl().Replace("NotaFiscal/Servicos.asmx?wsdl", "") + "EnviarLoteRpsEnvio";
            ConsultarWebServiceMethodName = GetWsdl().Replace("NotaFiscal/Servicos.asmx?wsdl", "") + "ConsultarNfseRpsEnvio";
            ConsultarSituacaoWebServiceMethodName = GetWsdl().Replace("NotaFiscal/Servicos.asmx?wsdl", "") + "ConsultarLoteRpsEnvio";
            CancelarWebServiceMethodName = GetWsdl().Replace("NotaFiscal/Servicos.asmx?wsdl", "") + "CancelarNfseEnvio";
        }

        protected override string GetWsdl()
        {
            // Production is used only for Ambiente.Producao; every other value selects the
            // homologation address.
            return Ambiente == DocumentosEletronicos.Resources.Enums.Ambiente.Producao ? "https://nfemws.joinville.sc.gov.br/NotaFiscal/Servicos.asmx?wsdl" : "https://nfemwshomologacao.joinville.sc.gov.br/NotaFiscal/Servicos.asmx?wsdl";
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // For Consultar, or when no request was built, Xml carries the reply; otherwise it
                // carries the last request built. XmlConsulta always holds the reply text.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir == null ? "" : NFSETransmitir.Protocolo,
                    Xml = String.IsNullOrEmpty(Xml) == false && CurrentOperation != DocumentosEletronicos.Resources.Enums.Operation.Consultar ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()
                };   
            }
            catch
            {
                // If reading messages fails, for example on unparsable text or a repeated Codigo,
                // only Xml is filled, joining the request and the reply with " - ".
                return new NFSERetorno { Xml = Xml + " - " + webMethodReturn.ToString() };
            }
            
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building the parameter also signs and stores the request in Xml, so this call must
            // happen before GetNFSERetorno reads Xml.
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { this.GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // The query operation sends the RPS lookup built by GetXmlConsultarSituacaoLote, not
            // the lot query used for polling.
            return new object[] { this.GetXmlConsultarSituacaoLote(dados) };
        }

		/// <summary>
		/// Retorna qual o tipo de WebService que será utilizado
		/// </summary>
		/// <returns> WebService </returns>
		protected override DocumentosEletronicos.Resources.Class.IWebService GetWebService()
        {
            // A new SoapWebService bound to the current environment's WSDL and the certificate is
            // created on every call, including each polling pass.
            return new DocumentosEletronicos.Resources.Class.SoapWebService(GetWsdl(), Certificado);
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            Dictionary<string, string> mensagens = new Dictionary<string, string>();
            IEnumerable<XElement> listaMensagemRetorno = new XElement[0];

            // The checks run from most to least specific, because "MensagemRetornoLote" and
            // "ListaMensagemRetorno" both contain "MensagemRetorno". A reply with none of the
            // three yields an empty dictionary, which GetReturnTrasmitir reads as success.
            if (webMethodReturn.ToString().Contains("MensagemRetornoLote"))
                listaMensagemRetorno = Utils.XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements("MensagemRetornoLote".ToXPathElement(true));
            else if (webMethodReturn.ToString().Contains("ListaMensagemRetorno"))
                listaMensagemRetorno = Utils.XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements("ListaMensagemRetorno".ToXPathElement(true));
            else if (webMethodReturn.ToString().Contains("MensagemRetorno"))
                listaMensagemRetorno = Utils.XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));

            foreach (XElement mensagemRetorno in listaMensagemRetorno)
            {
                // Entries whose Mensagem is blank are skipped. The others are keyed by Codigo, so
                // two messages with the same code make Add throw ArgumentException.
                if (mensagemRetorno.GetNodeValue("Mensagem".ToXPathElement(), null).Trim() != "")
                {
                    // When Correcao has a value, the lambda appends it after a line break with the
                    // prefix "Correção: ".
                    mensagens.Add(mensagemRetorno.GetNodeValue("Codigo".ToXPathElement()),
                                mensagemRetorno.GetNodeValue("Mensagem".ToXPathElement()) +
                                mensagemRetorno.GetNodeValue("Correcao".ToXPathElement(), value => "\r\nCorreção: " + value));
                }
            }

            return mensagens;
        }

        #endregion
    }
}
