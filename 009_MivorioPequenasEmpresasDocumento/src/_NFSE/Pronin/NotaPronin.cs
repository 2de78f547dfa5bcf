/*
 * Builds, signs and sends a lot holding one service invoice request (RPS) to a municipal NFS-e web
 * service, then polls and queries that lot; it also builds the cancel and query requests and turns
 * each reply into a map of message code to text. For sending, GetWebMethodParamsTransmitir calls
 * GetXmlEnviarLoteRpsEnvio, which fills the lot from NFSETransmitir through the small Get helpers.
 * GetReturnTrasmitir reads the protocol from the reply, polls until processing ends, and queries
 * the lot. NFSETransmitir, the Xml field and CurrentOperation are shared state, and GetWebService
 * reads CurrentOperation on every call, so it must be set first.
 */
using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;
using System.Xml.Linq;
using System.Xml.XPath;
using System.Security.Cryptography.X509Certificates;
using NaturezaOperacao = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums.NaturezaOperacao;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin
{
	internal sealed class NotaPronin : NotaEletronicaServico
	{
		public NotaPronin(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
		{
		}

		/// <summary>
		/// Reads the Protocolo node and stores it on NFSETransmitir. On a null reply, it returns
		/// whatever protocol was already stored. Any parsing failure becomes an exception whose
		/// message is the raw reply text.
		/// </summary>
		private string GetProtocolo(object webMethodReturn)
		{
			try
			{
				if (webMethodReturn != null)
					NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(webMethodReturn.ToXDocument(), "Protocolo".ToXPathElement());
				return NFSETransmitir.Protocolo;
			}
			catch
			{
				throw new Exception(webMethodReturn.ToString());
			}
		}

		private object GetOperationConsultarLoteRps()
		{
			// Set before GetWebService, because the service object is built from the current
			// operation.
			CurrentOperation = Operation.Consultar;
			return GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRps());
		}

		private void AguardarProcessamentoLote()
		{
			int i = 0;
			int sit = 0;
			object result = new object();

			// Each poll builds a new service from this value.
			CurrentOperation = Operation.Consultar;
			do
			{
				i++;
				result = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRps()), (i == 0) ? 0 : 5000);
				// A reply without a Situacao node parses as 3, which ends the loop at once.
				// Otherwise the loop polls at most five times and stops when the value reaches 3
				// or more.
				sit = int.Parse(XDocumentUtils.GetNodeValueNullable(result.ToXDocument(), "Situacao".ToXPathElement()) ?? "3");
			} while (sit < 3 && i < 5);
		}

		private string GetXmlEnviarLoteRpsEnvio()
		{
			// The lot number and the RPS number are both the current year's digits followed by the
			// text of Numero.GetNumber(11).
			EnviarLoteRpsEnvio enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
			{
				LoteRps = new tcLoteRps
				{
					id = "lote",
					QuantidadeRps = 1,
					NumeroLote = DateTime.Now.Year.ToString() + NFSETransmitir.Numero.GetNumber(11),
					Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
					InscricaoMunicipal = NFSETransmitir.Prestador.IM,
					ListaRps = GetListaRps()
				}
			};

			// Runs before signing, so the signature covers the final form of the object.
			SetSpecifiedProperty(enviarLoteRpsEnvio);

			// The signature refers to the lot's id "lote", so that id and the one in tcLoteRps
			// must stay the same.
			enviarLoteRpsEnvio.Signature = XmlUtils.GetSignature<SignatureType>(enviarLoteRpsEnvio, enviarLoteRpsEnvio.LoteRps.id, Certificado);

			// Serialization is checked against the four schemas. Then both namespace declarations
			// are stripped, so the elements go out without them.
			Xml = GetXml(enviarLoteRpsEnvio, GetSchemas())
				.Replace(" xmlns=\"http://tempuri.org/servico_enviar_lote_rps_envio.xsd\"", "")
				.Replace(" xmlns=\"http://tempuri.org/tipos_complexos.xsd\"", "");

			return Xml;
		}

		private string GetConsultarLoteRps()
		{
			// The provider CNPJ, the municipal registration and the protocol are put into the XML
			// as they are; all three must already be on NFSETransmitir.
			return string.Format("<ConsultarLoteRpsEnvio>" +
								 "<Prestador>" +
								 "<Cnpj>{0}</Cnpj>" +
								 "<InscricaoMunicipal>{1}</InscricaoMunicipal>" +
								 "</Prestador>" +
								 "<Protocolo>{2}</Protocolo>" +
								 "</ConsultarLoteRpsEnvio>", NFSETransmitir.Prestador.CPFCNPJ, NFSETransmitir.Prestador.IM, NFSETransmitir.Protocolo);
		}

		private object GetCancelarNfseEnvio(NFSECancelar dados)
		{
			// The request id and the NFS-e number both take dados.Numero, with a fixed
			// cancellation code.
			CancelarNfseEnvio cancelarNfseEnvio = new CancelarNfseEnvio
			{
				Pedido = new tcPedidoCancelamento
				{
					InfPedidoCancelamento = new tcInfPedidoCancelamento
					{
						id = dados.Numero,
						CodigoCancelamento = "CE17",
						IdentificacaoNfse = new tcIdentificacaoNfse
						{
							Cnpj = dados.Prestador.CPFCNPJ,
							CodigoMunicipio = dados.Prestador.CodigoMunicipio,
							InscricaoMunicipal = dados.Prestador.IM,
							Numero = dados.Numero
						}
					}
				}
			};

			// No schemas are passed here, unlike the send path.
			return GetXml(cancelarNfseEnvio, new string[0])
				.Replace(" xmlns=\"http://tempuri.org/servico_enviar_lote_rps_envio.xsd\"", "")
				.Replace(" xmlns=\"http://tempuri.org/tipos_complexos.xsd\"", "");
		}

		private string[] GetSchemas()
		{
			return new[]
			{
				Properties.Resources.Pronin_nfse,
				Properties.Resources.Pronin_nfse_tipos_complexos,
				Properties.Resources.Pronin_nfse_tipos_simples,
				Properties.Resources.Pronin_xmldsig_core_schema20020212
			};
		}

		private tcRps[] GetListaRps()
		{
			return new[]
			{
				new tcRps
				{
					InfRps = new tcInfRps
					{
						IdentificacaoRps = GetIdentificacaoRps(),
						DataEmissao = GetDataEmissao(),
						NaturezaOperacao = (sbyte) ((int)NFSETransmitir.NaturezaOperacao + 1),
						OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
						IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
						RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
						Status = (sbyte)NFSETransmitir.Status,
						Servico = GetServico(),
						Prestador = GetPrestador(),
						Tomador = GetTomador()
					}
				}
			};
		}

		private tcDadosTomador GetTomador()
		{
			return new tcDadosTomador
			{
				RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
				IdentificacaoTomador = GetIdentificacaoTomador(),
				Endereco = GetEnderecoTomador(),
				Contato = GetContatoTomador()
			};
		}

		private tcContato GetContatoTomador()
		{
			return new tcContato
			{
				Telefone = NFSETransmitir.Tomador.Telefone,
				Email = NFSETransmitir.Tomador.Email
			};
		}

		private tcEndereco GetEnderecoTomador()
		{
			return new tcEndereco
			{
				Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
				Numero = NFSETransmitir.Tomador.Endereco.Numero,
				Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
				Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
				CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
				Uf = NFSETransmitir.Tomador.Endereco.UF
			};
		}

		private tcIdentificacaoTomador GetIdentificacaoTomador()
		{
			return new tcIdentificacaoTomador
			{
				CpfCnpj = new tcCpfCnpj
				{
					Item = NFSETransmitir.Tomador.CPFCNPJ,
					ItemElementName = (NFSETransmitir.Tomador.CPFCNPJ.Length > 11) ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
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

		private tcDadosServico GetServico()
		{
			return new tcDadosServico
			{
				CodigoMunicipio = (NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio) ? NFSETransmitir.Tomador.Endereco.CodigoMunicipio : NFSETransmitir.Prestador.CodigoMunicipio,
				CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoCnae.ToString(),
				CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
				Discriminacao = NFSETransmitir.Servico.Discriminacao,
				ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
				Valores = GetValores()
			};
		}

		private tcValores GetValores()
		{
			tcValores valores = new tcValores
			{
				BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
				ValorIss = NFSETransmitir.Servico.ValorIss,
				IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
				ValorCsll = NFSETransmitir.Servico.ValorCsll,
				ValorIr = NFSETransmitir.Servico.ValorIr,
				ValorServicos = NFSETransmitir.Servico.ValorServico,
				Aliquota = NFSETransmitir.Servico.Aliquota,
				ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
				OutrasRetencoes = NFSETransmitir.Servico.OutrasRetencoes,
				ValorLiquidoNfse = NFSETransmitir.Servico.ValorServico
			};
			// Only a positive unconditional discount lowers the net value. For example, a service
			// value of 100 with a discount of 10 gives 90, while a discount of 0 leaves 100.
			if (NFSETransmitir.Servico.DescontoIncondicionado > 0)
				valores.ValorLiquidoNfse = valores.ValorLiquidoNfse - NFSETransmitir.Servico.DescontoIncondicionado;
			return valores;
		}

		private DateTime GetDataEmissao()
		{
			// Rebuilds the date at whole-second precision, which drops milliseconds and any finer
			// parts.
			return new DateTime(NFSETransmitir.DataEmissao.Year,
								NFSETransmitir.DataEmissao.Month,
								NFSETransmitir.DataEmissao.Day,
								NFSETransmitir.DataEmissao.Hour,
								NFSETransmitir.DataEmissao.Minute,
								NFSETransmitir.DataEmissao.Second);
		}

		private tcIdentificacaoRps GetIdentificacaoRps()
		{
			return new tcIdentificacaoRps
			{
				Numero = DateTime.Now.Year.ToString() + NFSETransmitir.Numero.GetNumber(11),
				Serie = NFSETransmitir.Serie,
				Tipo = 1
			};
		}

		private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
		{
			// A reply that is already a dictionary is passed through unchanged.
			if (webMethodReturn is Dictionary<string, string>)
				return webMethodReturn as Dictionary<string, string>;

			Dictionary<string, string> erros = new Dictionary<string, string>();
			IEnumerable<XElement> messageElements = webMethodReturn.ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));
			// The reply kind is chosen by searching its text for the response element name. A
			// query reply is also kept in Xml, so the returned result carries it.
			if (webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
			{
				Xml = webMethodReturn.ToString();
				// Messages that share a code are joined on new lines.
				foreach (XElement element in messageElements)
					erros[element.GetNodeValue("Codigo".ToXPathElement())] = (erros.TryGetValue(element.GetNodeValue("Codigo".ToXPathElement()), out var anterior) ? anterior + "\r\n" : "") + (
							  element.GetNodeValue("Mensagem".ToXPathElement()) + element.GetNodeValue("Correcao".ToXPathElement()));
			}
			else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
			{
				// Code E79 gets its message plus a hint to check the NFS-e status. Other codes
				// keep only their Correcao text.
				foreach (XElement element in messageElements)
					erros[element.GetNodeValue("Codigo".ToXPathElement())] = (erros.TryGetValue(element.GetNodeValue("Codigo".ToXPathElement()), out var anterior) ? anterior + "\r\n" : "") + (
							  element.GetNodeValue("Codigo".ToXPathElement()) == "E79" ? element.GetNodeValue("Mensagem".ToXPathElement()) + ".\r\nUtilize a Consulta Status NFS-e!" :
																						 element.GetNodeValue("Correcao".ToXPathElement()));
				// A cancel reply with no messages that holds InfPedidoCancelamento counts as
				// success, and it is kept in Xml.
				if (erros.Count == 0 && webMethodReturn.ToString().Contains("InfPedidoCancelamento"))
					Xml = webMethodReturn.ToString();
			}
			else
			{
				// Any other reply, such as a send that gave no protocol, has its message shown
				// together with a labelled correction.
				foreach (XElement element in messageElements)
					erros[element.GetNodeValue("Codigo".ToXPathElement())] = (erros.TryGetValue(element.GetNodeValue("Codigo".ToXPathElement()), out var anterior) ? anterior + "\r\n" : "") + (
							  element.GetNodeValue("Mensagem".ToXPathElement()) + element.GetNodeValue("Correcao".ToXPathElement(), value => "\r\nCorreção: " + value));
			}
			return erros;
		}

		protected override void InitializeParameters()
		{
			// These names tell the base class which service and which web methods to call for each
			// operation.
			ServiceName = "NFSeIntegracao";
			TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
			ConsultarWebServiceMethodName = "ConsultarLoteRps";
			CancelarWebServiceMethodName = "CancelarNfse";
		}

		protected override string GetWsdl()
		{
			// Chooses the production or the test endpoint by Ambiente.
			return (Ambiente == Ambiente.Producao) ? "http://nfse.patobranco.pr.gov.br/NFSEWS/Services.svc?wsdl" :
													 "http://nfse2.patobranco.pr.gov.br/nfse.portal.integracao.teste/services.svc?wsdl";
		}

		protected override object GetReturnTrasmitir(object webMethodReturn)
		{
			string protocolo = GetProtocolo(webMethodReturn);
			// A protocol means the lot was accepted. It then waits for processing and returns the
			// query reply rather than the send reply.
			if (!string.IsNullOrEmpty(protocolo))
			{
				NFSETransmitir.Protocolo = protocolo;
				AguardarProcessamentoLote();
				return GetOperationConsultarLoteRps();
			}
			else
			{
				// With no protocol, the send reply itself is read for error messages.
				return GetMensagensRetorno(webMethodReturn);
			}
		}

		protected override object[] GetWebMethodParamsTransmitir()
		{
			return new object[] { GetXmlEnviarLoteRpsEnvio() };
		}

		protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
		{
			return new object[] { GetCancelarNfseEnvio(dados) };
		}

		protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
		{
			// A query can run without an earlier send, so an empty NFSETransmitir is created to
			// carry the protocol and provider that GetConsultarLoteRps reads.
			if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();
			NFSETransmitir.Protocolo = dados.Protocolo;
			NFSETransmitir.Prestador = dados.Prestador;
			return new object[] { GetConsultarLoteRps() };
		}

		protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
		{
			try
			{
				// Protocol comes from shared state, and Xml is whatever GetMensagensRetorno or the
				// send path stored last.
				return new NFSERetorno
				{
					Mensagens = GetMensagensRetorno(webMethodReturn),
					Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
					Xml = Xml
				};
			}
			catch
			{
				// If the reply can't be parsed, only its raw text is returned, with no messages.
				return new NFSERetorno
				{
					Xml = webMethodReturn.ToString()
				};
			}
		}

		protected override IWebService GetWebService()
		{
			// A new service object is built on every call, using the CurrentOperation set at that
			// moment.
			return new ProninWebService(CurrentOperation, Ambiente, Certificado);
		}

	}
}
