/*
 * Builds, signs and sends NFS-e requests to a municipal SOAP web service, and turns its XML
 * replies into message dictionaries and return objects. It supports sending a batch that holds one
 * RPS, cancelling a note, and querying a batch by protocol. The overrides at the end name the
 * service and its methods, pick the WSDL by environment, build the single XML argument of each
 * call, and read each reply. All request builders read the shared NFSETransmitir state; the query
 * path fills that state with the protocol and provider before building. After a send that returns
 * no error messages, the protocol is taken from the reply and the batch is polled before one final
 * query, whose reply is parsed.
 */
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseNet.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseNet
{
	/// <summary>
	/// Uses the certificate passed to the constructor to sign both the RPS and the cancellation
	/// request. Uses Ambiente only to choose the WSDL address.
	/// </summary>
	internal sealed class NotaNfseNet : NotaEletronicaServico
	{
		#region Constructors

		public NotaNfseNet(X509Certificate2 certificado, Ambiente ambiente)
			: base(certificado, ambiente)
		{

		}

		#endregion Constructors

		#region Methods

		/// <summary>
		/// Polls the batch with ConsultarLoteRPS until the reply text no longer contains
		/// ListaMensagemRetorno, for at most three attempts. tentativa is incremented before the
		/// delay is chosen, so every attempt passes 5000 ms to ThreadUtils.WaitAndExecute. The last
		/// reply is dropped, and the caller queries once more.
		/// </summary>
		private void AguardarProcessamentoLote(string protocolo)
		{
			int tentativa = 0;
			object retorno;
			do
			{
				tentativa++;
				retorno = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<object>("ConsultarLoteRPS", GetConsultarLoteRpsEnvio(protocolo)), tentativa == 0 ? 0 : 5000);
			} while (retorno.ToString().Contains("ListaMensagemRetorno") && tentativa < 3);
		}

		/// <summary>
		/// Maps the regime to codes 1 to 4. Any other value falls back to 1, the same code sent for
		/// Microempresa.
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
		/// Chooses which municipality code goes into the service data. TributacaoNoMunicipio uses
		/// the provider's code, and TributacaoForaMunicipio uses the taker's address. Every other
		/// nature uses the service's own place of provision.
		/// </summary>
		private int GetCodigoTributacaoMunicipio(NaturezaOperacao naturezaOperacao)
		{
			if (naturezaOperacao == NaturezaOperacao.TributacaoNoMunicipio) return NFSETransmitir.Prestador.CodigoMunicipio;
			if (naturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio) return NFSETransmitir.Tomador.Endereco.CodigoMunicipio;
			return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
		}

		/// <summary>
		/// Stores the extracted protocol in NFSETransmitir.Protocolo and returns it. A null reply
		/// returns whatever protocol was already stored. Any failure while extracting is rethrown
		/// as an Exception whose message is the reply's text.
		/// </summary>
		public string GetProtocolo(object webMethodReturn)
		{
            try
            {
                if (webMethodReturn != null)
                {
                    string xml = ((XmlElement)webMethodReturn).InnerXml;
                    // Cuts everything before the namespaced Protocolo start tag, then removes that
                    // tag and the closing tag. For example, "...<Protocolo
                    // xmlns=...>123</Protocolo>" yields "123", but only when nothing follows the
                    // closing tag.
                    string protocolo = xml.Remove(0, xml.IndexOf("<Protocolo xmlns=\"http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd\">")).Replace("<Protocolo xmlns=\"http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd\">", "").Replace("</Protocolo>", "");
                    NFSETransmitir.Protocolo = protocolo;
                }
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new System.Exception(webMethodReturn.ToString());
            }
            
		}

		/// <summary>
		/// SetSpecifiedProperty runs before signing. The signature is then computed over the first
		/// RPS, using its InfRps id as the reference. Any RPS field changed after the signature
		/// line would no longer match it. The object is serialized and parsed back so that the web
		/// method receives the root XmlNode.
		/// </summary>
		private XmlNode GetXmlEnviarLoteRpsEnvio()
		{
			var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
										 {
											 LoteRps = GetLoteRps()
										 };
			SetSpecifiedProperty(enviarLoteRpsEnvio);
			enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio.LoteRps.ListaRps[0], enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.id, Certificado);
			return XmlUtils.GetXmlDocument(GetXml(enviarLoteRpsEnvio)).DocumentElement;
		}



		/// <summary>
		/// Both the batch id and the RPS id join Numero and Serie behind a prefix. For example,
		/// Numero 15 with Serie "A" gives "lote15A" and "rps15A". NumeroLote reuses the RPS number,
		/// and QuantidadeRps is fixed at 1 to match the one-element ListaRps.
		/// </summary>
		private tcLoteRps GetLoteRps()
		{
			return new tcLoteRps
					   {
						   Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
						   id = "lote" + NFSETransmitir.Numero + NFSETransmitir.Serie,
						   InscricaoMunicipal = NFSETransmitir.Prestador.IM,
						   NumeroLote = NFSETransmitir.Numero,
						   QuantidadeRps = 1,
						   ListaRps = GetRps()
					   };
		}

		private tcRps[] GetRps()
		{
			return new[]
					   {
						   new tcRps
							   {
								   InfRps = GetInfRps()
							   }
					   };
		}


		private tcInfRps GetInfRps()
		{
			// DataEmissao is rebuilt from its components, which drops fractions of a second.
			// NaturezaOperacao is shifted up by one, so enum value 0 is sent as 1. The RPS type is
			// always 1.
			tcInfRps infRps = new tcInfRps
								  {
									  id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
									  DataEmissao = new System.DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                                      Status = (sbyte) NFSETransmitir.Status,
									  IdentificacaoRps = new tcIdentificacaoRps
															 {
																 Numero = NFSETransmitir.Numero,
																 Serie = NFSETransmitir.Serie,
																 Tipo = 1
															 },
									  IncentivadorCultural = (sbyte) NFSETransmitir.IncentivadorCultural,
									  NaturezaOperacao = (sbyte) ((int)NFSETransmitir.NaturezaOperacao +1),
									  OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
									  RegimeEspecialTributacao = GetRegimeEspecialTributacao(),
									  Prestador = GetPrestador(),
									  Tomador = GetTomador(),
									  Servico = GetServico()
								  };
			return infRps;
		}

		private tcIdentificacaoPrestador GetPrestador()
		{
			var prestador = new tcIdentificacaoPrestador
								{
									Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
									InscricaoMunicipal = NFSETransmitir.Prestador.IM
								};
			return prestador;
		}


		private tcDadosTomador GetTomador()
		{
				// The taker's document is tagged Cnpj when it is longer than 11 characters and Cpf
				// otherwise: 11 digits become Cpf, 14 become Cnpj. The CEP is converted to an int,
				// so leading zeros are lost, and a CEP holding a hyphen makes Convert.ToInt32
				// throw.
				return new tcDadosTomador
						   {
							   RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
							   IdentificacaoTomador = new tcIdentificacaoTomador
														  {
															  CpfCnpj = new tcCpfCnpj
																			{
																				Item = NFSETransmitir.Tomador.CPFCNPJ,
																				ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
																			}
														  },
							   Endereco = new tcEndereco
											  {
												  Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
												  Numero = NFSETransmitir.Tomador.Endereco.Numero,
												  Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
												  Cep = System.Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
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
		/// CodigoMunicipio comes from the nature-based choice, while CodigoTributacaoMunicipio
		/// carries the service's own tax code. The CNAE is sent as text. All amounts are copied as
		/// they are; none are computed here.
		/// </summary>
		private tcDadosServico GetServico()
		{
			return new tcDadosServico
					   {
						   CodigoMunicipio = GetCodigoTributacaoMunicipio(NFSETransmitir.NaturezaOperacao),
						   CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoMunicipioTributacaoServico,
                           CodigoCnae = NFSETransmitir.Servico.CodigoCnae.ToString(),
                           Discriminacao = NFSETransmitir.Servico.Discriminacao,
						   ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
						   Valores = new tcValores
										 {
                                             BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                                             IssRetido = (sbyte) NFSETransmitir.Servico.IssRetido,
                                             ValorServicos = NFSETransmitir.Servico.ValorServico,
                                             ValorIr = NFSETransmitir.Servico.ValorIr,
                                             ValorIss = NFSETransmitir.Servico.ValorIss,
                                             ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                                             Aliquota = NFSETransmitir.Servico.Aliquota,
                                             ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
										 }
					   };

		}

        /// <summary>
        /// The query request carries only the provider's CNPJ, municipal registration and protocol,
        /// and it is not signed.
        /// </summary>
        private XmlNode GetConsultarLoteRpsEnvio(string protocolo)
        {
            string xml = GetXml(new ConsultarLoteRpsEnvio{ Prestador = new tcIdentificacaoPrestador{Cnpj = NFSETransmitir.Prestador.CPFCNPJ,InscricaoMunicipal = NFSETransmitir.Prestador.IM },Protocolo = protocolo });
            return XmlUtils.GetXmlDocument(xml).DocumentElement;
        }

		private XmlNode GetXmlCancelarNfseEnvio(NFSECancelar dados)
		{
            // The fixed id "cancel" also serves as the signature reference. The cancellation code
            // is the numeric value of TipoCancelamento written as text.
            var cancelarNfseEnvio = new CancelarNfseEnvio{Pedido = new tcPedidoCancelamento{InfPedidoCancelamento = new tcInfPedidoCancelamento
                                                                            {
                                                                                id = "cancel",
                                                                                CodigoCancelamento = ((int) (dados.TipoCancelamento)).ToString(),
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
            cancelarNfseEnvio.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelarNfseEnvio.Pedido.InfPedidoCancelamento, cancelarNfseEnvio.Pedido.InfPedidoCancelamento.id, Certificado);
			return XmlUtils.GetXmlDocument(GetXml(cancelarNfseEnvio)).DocumentElement;
		}

        /// <summary>
        /// Maps each reply to code-to-message pairs, formatting each message as Mensagem, a CRLF,
        /// then "Correção: " and the correction. The checks run in order and can overlap. A query
        /// reply first gets a RetornoConsulta entry, but if it contains CodigoVerificacao the
        /// entries are cleared and its inner XML is stored in Xml. An issued note therefore yields
        /// an empty dictionary. A repeated Codigo makes Dictionary.Add throw.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            if (webMethodReturn is ListaMensagemRetorno)
            {
                foreach (tcMensagemRetorno mensagemRetorno in XmlUtils.Deserializar<ListaMensagemRetorno>(((XmlElement)webMethodReturn).InnerXml).MensagemRetorno)
                    mensagens.Add(mensagemRetorno.Codigo, string.Format("{0}\r\nCorreção: {1}", mensagemRetorno.Mensagem, mensagemRetorno.Correcao));
            }

            // A send reply without a Protocolo element is read as an error list.
            if (webMethodReturn is XmlElement && ((XmlElement)webMethodReturn).LocalName == "EnviarLoteRpsResposta" && !((XmlElement)webMethodReturn).InnerXml.Contains("Protocolo"))
            {
                foreach (tcMensagemRetorno mensagemRetorno in XmlUtils.Deserializar<ListaMensagemRetorno>(((XmlElement)webMethodReturn).InnerXml).MensagemRetorno)
                    mensagens.Add(mensagemRetorno.Codigo, string.Format("{0}\r\nCorreção: {1}", mensagemRetorno.Mensagem, mensagemRetorno.Correcao));
            }

            if (webMethodReturn is XmlElement && ((XmlElement)webMethodReturn).LocalName == "ConsultarLoteRpsResposta")
            {
                mensagens.Add("RetornoConsulta", ((XmlElement)webMethodReturn).InnerText);
            }

            // A dictionary passed in is returned unchanged, before the XmlElement cast further
            // down.
            if (webMethodReturn is Dictionary<string, string>)
                return (Dictionary<string, string>)webMethodReturn;

            if (webMethodReturn != null && ((XmlElement)webMethodReturn).InnerXml.Contains("CodigoVerificacao"))
            {
                mensagens.Clear();
                Xml = ((XmlElement) webMethodReturn).InnerXml;
            }

            // A cancellation reply keeps its inner XML in Xml without adding any messages.
            if (webMethodReturn is XmlElement && ((XmlElement)webMethodReturn).LocalName == "CancelarNfseResposta")
                Xml = ((XmlElement)webMethodReturn).InnerXml;

            return mensagens;
        }
		#endregion Methods

		#region Overrides

		/// <summary>
		/// The query method name is also passed directly to ExecuteMethod while polling and in the
		/// final query after a send.
		/// </summary>
		protected override void InitializeParameters()
		{
            ServiceName = "NFSEWS";
			TrasmitirWebServiceMethodName = "RecebeLoteRPS";
			CancelarWebServiceMethodName = "CancelamentoNFSE";
			ConsultarWebServiceMethodName = "ConsultarLoteRPS";
		}

		/// <summary>
		/// Any Ambiente other than Producao gets the homologation address.
		/// </summary>
		protected override string GetWsdl()
		{
			return Ambiente == Ambiente.Producao ? "http://nfse.pmfi.pr.gov.br/nfsews/nfse.asmx?wsdl" : "http://homologa.nfse.pmfi.pr.gov.br/nfsews/nfse.asmx?wsdl";
		}

		/// <summary>
		/// If the send reply already yields messages, those errors are returned without polling.
		/// Otherwise an already stored protocol is reused, or one is extracted from the reply. The
		/// batch is then polled and queried once more. The final result is an empty dictionary when
		/// the note was issued (the note itself is in Xml), or a RetornoConsulta entry.
		/// </summary>
		protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            Dictionary<string, string> mensagens = GetMensagensRetorno(webMethodReturn);

            if (mensagens.Count > 0)
                return mensagens;
            
            string protocolo = !string.IsNullOrEmpty(NFSETransmitir.Protocolo) ? NFSETransmitir.Protocolo : GetProtocolo(webMethodReturn);
            AguardarProcessamentoLote(protocolo);
            return GetMensagensRetorno(GetWebService().ExecuteMethod<object>("ConsultarLoteRPS", GetConsultarLoteRpsEnvio(protocolo)));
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
        /// A query can run without a prior send, so NFSETransmitir is created if needed. It is then
        /// given the protocol and provider that the query builder and GetNFSERetorno read.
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
		/// Mensagens is initialized before Xml, so Xml reads the value GetMensagensRetorno has just
		/// set. The protocol is an empty string when there is no NFSETransmitir.
		/// </summary>
		protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
		{
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir !=null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch 
            {
                // If parsing throws, for example on duplicate codes, the result holds only the
                // reply's text as Xml.
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
			
		}

		#endregion Overrides
	}
}
