/*
 * Builds, signs and sends Ginfes version 3 NFS-e messages, and turns the web service replies into
 * an NFSERetorno. Transmitir sends a signed lot holding one RPS, stores the returned protocol, and
 * polls the lot's status. If the poll ends without an error list, it fetches the lot itself.
 * Cancelar and Consultar each send a single request. All three pick ServiceName from the
 * provider's municipality code before calling GetWebService. The builders read the shared
 * NFSETransmitir state, so it must be filled before they run, and the Xml field holds the last
 * built or raw XML that GetNFSERetorno reports.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes
{
	sealed class NotaGinfes : NotaEletronicaServico
	{
		#region Constructors


		public NotaGinfes(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao) { }


		#endregion Constructors

		#region Methods

		/// <summary>
		/// Polls ConsultarSituacaoLoteRpsV3 at most three times while Situacao is below 3. A reply
		/// with no Situacao counts as 3 and ends the loop. The reply is returned only when Situacao
		/// is 3 and it carries ListaMensagemRetorno. Otherwise it returns null, and
		/// GetReturnTrasmitir then queries the lot instead. For example, Situacao 2 on all three
		/// polls exits with null.
		/// </summary>
		private object AguardarProcessamentoLote()
		{
			var countloop = 0;
			var webMethodReturn = "";
			int situacao;
			do
			{
				countloop++;
				webMethodReturn = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>("ConsultarSituacaoLoteRpsV3",
					GetnfseCabecMsg(), GetXmlConsultarSituacaoLoteRpsEnvio(NFSETransmitir.Protocolo)), countloop == 0 ? 0 : 5_000);
				situacao = int.Parse(webMethodReturn.ToXDocument().GetNodeValueNullable("Situacao".ToXPathElement(false)) ?? "3");
			} while ((situacao < 3) && (countloop < 3));
			return situacao == 3 && webMethodReturn.Contains("ListaMensagemRetorno") ? webMethodReturn : null;
		}

		/// <summary>
		/// Obtém o elemento xml que representa o cabeçalho da mensagem xml da nota eletrônica
		/// </summary>
		private string GetnfseCabecMsg()
		{
			return GetXml(new cabecalho { versao = "3", versaoDados = "3" });
		}

		/// <summary>
		/// The RPS is signed against its InfRps Id and attached before the lot is signed against
		/// "lote". The lot signature is therefore computed with the RPS signature already in place.
		/// The validated result is also kept in Xml, which GetNFSERetorno reports for non-query
		/// operations.
		/// </summary>
		private string GetXmlEnviarLoteRpsEnvio()
		{
			var enviarLoteRpsEnvio = new EnviarLoteRpsEnvio
			{
				LoteRps = new tcLoteRps
				{
					Id = "lote",
					QuantidadeRps = 1,
					NumeroLote = NFSETransmitir.Numero,
					Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
					InscricaoMunicipal = NFSETransmitir.Prestador.IM,
					ListaRps = GetListaRps(),
				},
			};

			SetSpecifiedProperty(enviarLoteRpsEnvio);
			enviarLoteRpsEnvio.LoteRps.ListaRps[0].Signature = enviarLoteRpsEnvio.LoteRps.ListaRps[0]
				.GetSignature(enviarLoteRpsEnvio.LoteRps.ListaRps[0].InfRps.Id, Certificado);
			enviarLoteRpsEnvio.Signature = enviarLoteRpsEnvio.GetSignature(enviarLoteRpsEnvio.LoteRps.Id, Certificado);
			Xml = GetXml(enviarLoteRpsEnvio, GetSchemas());

			return Xml;
		}

		/// <summary>
		/// The signature references the fixed Id "ret_1" set on the request, and the message is
		/// checked against GetSchemas.
		/// </summary>
		private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
		{
			var consultarSituacaoLoteRpsEnvio = new ConsultarSituacaoLoteRpsEnvio
			{
				Id = "ret_1",
				Protocolo = protocolo,
				Prestador = new tcIdentificacaoPrestador1
				{
					Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
					InscricaoMunicipal = NFSETransmitir.Prestador.IM
				}
			};

			consultarSituacaoLoteRpsEnvio.Signature = consultarSituacaoLoteRpsEnvio.GetSignature(consultarSituacaoLoteRpsEnvio.Id, Certificado);

			return GetXml(consultarSituacaoLoteRpsEnvio, GetSchemas());
		}

		/// <summary>
		/// long.Parse throws unless dados.Numero is a plain integer. Unlike the other builders,
		/// this message is serialized without the schema list.
		/// </summary>
		private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
		{
			var cancelarNfseEnvio = new CancelarNfseEnvio
			{
				Prestador = new tcIdentificacaoPrestador
				{
					Cnpj = dados.Prestador.CPFCNPJ,
					InscricaoMunicipal = dados.Prestador.IM
				},
				NumeroNfse = long.Parse(dados.Numero)
			};

			cancelarNfseEnvio.Signature = cancelarNfseEnvio.GetSignature("", Certificado);
			return GetXml(cancelarNfseEnvio);
		}

		/// <summary>
		/// A null reply keeps whatever protocol NFSETransmitir already holds. Any failure while
		/// reading the Protocolo node is rethrown as an Exception whose message is the raw reply
		/// text, so service errors reach the caller unchanged.
		/// </summary>
		private string GetProtocolo(object webMethodReturn)
		{
			try
			{
				if (webMethodReturn != null)
					NFSETransmitir.Protocolo = webMethodReturn.ToXDocument().GetNodeValue("Protocolo".ToXPathElement(false));

				return NFSETransmitir.Protocolo;
			}
			catch
			{
				throw new Exception(webMethodReturn.ToString());
			}
		}

		/// <summary>
		/// Prestador comes from NFSETransmitir, so GetWebMethodParamsConsultar fills that object
		/// before calling here.
		/// </summary>
		private string GetConsultarLoteRpsEnvio(string protocolo)
		{
			var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
			{
				Prestador = new tcIdentificacaoPrestador1
				{
					Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
					InscricaoMunicipal = NFSETransmitir.Prestador.IM
				},
				Protocolo = protocolo
			};

			consultarLoteRpsEnvio.Signature = consultarLoteRpsEnvio.GetSignature(consultarLoteRpsEnvio.Id, Certificado);

			return GetXml(consultarLoteRpsEnvio, GetSchemas());
		}

		/// <summary>
		/// These five schema resources are passed to GetXml by the lot, situation and lot-query
		/// builders.
		/// </summary>
		private string[] GetSchemas()
		{
			return new[]
			{
				Properties.Resources.Ginfes_tipos_v03,
				Properties.Resources.Ginfes_servico_enviar_lote_rps_envio_v03,
				Properties.Resources.Ginfes_servico_consultar_lote_rps_envio_v03,
				Properties.Resources.Ginfes_servico_consultar_situacao_lote_rps_envio_v03,
				Properties.Resources.Ginfes_xmldsig_core_schema20020212_v03
			};
		}

		/// <summary>
		/// TributacaoForaMunicipio is sent as TributacaoNoMunicipio, and the enum value is shifted
		/// by one to form the code Ginfes expects. GetServico still uses the original value to pick
		/// the service municipality. The InfRps Id joins "rps", Numero and Serie, and the emission
		/// date is rebuilt from its components, dropping fractions of a second.
		/// </summary>
		private tcRps[] GetListaRps()
		{
			var naturezaOperacao = NFSETransmitir.NaturezaOperacao;
			if (naturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio)
				naturezaOperacao = NaturezaOperacao.TributacaoNoMunicipio;

			return new[]
			{
				new tcRps
				{
					InfRps = new tcInfRps
					{
						Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
						IdentificacaoRps = new tcIdentificacaoRps
						{
							Numero = NFSETransmitir.Numero,
							Serie = NFSETransmitir.Serie,
							Tipo = 1
						},
						DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
						NaturezaOperacao = (sbyte) (naturezaOperacao+1),
						OptanteSimplesNacional = (sbyte) NFSETransmitir.OptanteSimplesNacional,
						IncentivadorCultural =  (sbyte)NFSETransmitir.IncentivadorCultural,
						RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
						Status = (sbyte) NFSETransmitir.Status,
						Servico = GetServico(),
						Prestador = GetPrestador(),
						Tomador = GetTomador()
					}
				}
			};
		}

		/// <summary>
		/// A CPF/CNPJ longer than 11 characters is tagged as CNPJ, and anything shorter as CPF. For
		/// example, 14 digits give CNPJ and 11 digits give CPF.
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
						ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.CNPJ : ItemChoiceType.CPF
					}
				},
				Endereco = new tcEndereco
				{
					Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
					Numero = NFSETransmitir.Tomador.Endereco.Numero,
					Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
					Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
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

		private tcIdentificacaoPrestador1 GetPrestador()
		{
			return new tcIdentificacaoPrestador1
			{
				Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
				InscricaoMunicipal = NFSETransmitir.Prestador.IM,
			};
		}

		/// <summary>
		/// When the service is taxed outside the municipality, the taker's municipality code is
		/// sent instead of the provider's. ValorIss is forced to zero for Simples Nacional optants.
		/// </summary>
		private tcDadosServico GetServico()
		{
			var servico = new tcDadosServico
			{
				CodigoMunicipio = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio ? NFSETransmitir.Tomador.Endereco.CodigoMunicipio : NFSETransmitir.Prestador.CodigoMunicipio,
				CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
				CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
				Discriminacao = NFSETransmitir.Servico.Discriminacao,
				ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber().SetZerosEsquerda(4),
				Valores = new tcValores
				{
					BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
					IssRetido = (sbyte) NFSETransmitir.Servico.IssRetido,
					ValorServicos = NFSETransmitir.Servico.ValorServico,
					ValorPis = NFSETransmitir.Servico.ValorPis,
					ValorCofins = NFSETransmitir.Servico.ValorCofins,
					ValorCsll = NFSETransmitir.Servico.ValorCsll,
					ValorInss = NFSETransmitir.Servico.ValorInss,
					ValorIr	 = NFSETransmitir.Servico.ValorIr,
					Aliquota = NFSETransmitir.Servico.Aliquota,
					ValorIss = NFSETransmitir.OptanteSimplesNacional  == Confirmacao.Sim ? decimal.Zero : NFSETransmitir.Servico.ValorIss,
					ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido
				}
			};

			// The net value subtracts federal withholdings and retained ISS, but not ValorIss. For
			// example, 1000 − (6.50 + 30 + 0 + 15 + 10 + 20) = 918.50.
			servico.Valores.ValorLiquidoNfse = servico.Valores.ValorServicos - (servico.Valores.ValorPis + servico.Valores.ValorCofins +
				servico.Valores.ValorInss + servico.Valores.ValorIr + servico.Valores.ValorCsll + servico.Valores.ValorIssRetido);

			return servico;
		}

		/// <summary>
		/// Each MensagemRetorno element yields Codigo → Mensagem, plus a "Correção" line built from
		/// Correcao.
		/// </summary>
		private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
		{
			var mensagensRetorno = new Dictionary<string, string>();
			var mensagensRetornoElementos = webMethodReturn.ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement());

			foreach (var mensagemRetornoElemento in mensagensRetornoElementos)
			{
				// A repeated Codigo appends its message to the one already stored under that code.
				var codigo = mensagemRetornoElemento.GetNodeValue("Codigo".ToXPathElement(false));
				var mensagem = mensagemRetornoElemento.GetNodeValue("Mensagem".ToXPathElement(false)) +
						mensagemRetornoElemento.GetNodeValue("Correcao".ToXPathElement(false), value => $"\r\nCorreção: {value}");
				mensagensRetorno[codigo] = mensagensRetorno.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" + mensagem : mensagem;
			}

			// With no messages, the raw reply replaces Xml. GetNFSERetorno builds Mensagens before
			// reading Xml, so this replacement is what it reports.
			if (!mensagensRetorno.Any())
			{
				Xml = webMethodReturn.ToString();
			}

			return mensagensRetorno;
		}

		#endregion Methods

		#region Overrides

		/// <summary>
		/// The municipality code 2304400 selects a different service name. Transmitir, Cancelar and
		/// Consultar repeat this choice from their own arguments, because NFSETransmitir may not
		/// describe the current call.
		/// </summary>
		protected override void InitializeParameters()
		{
			NFSETransmitir ??= new NFSETransmitir();

			ServiceName = NFSETransmitir.Prestador.CodigoMunicipio == 2304400 ? "ServiceGinfesImplServiceService" : "ServiceGinfesImplService";
			TrasmitirWebServiceMethodName = "RecepcionarLoteRpsV3";
			CancelarWebServiceMethodName = "CancelarNfse";
			ConsultarWebServiceMethodName = "ConsultarLoteRpsV3";
		}

		/// <summary>
		/// A non-empty EnderecoWsdl in the configuration wins. Otherwise the Ginfes WSDL for
		/// production or homologation is used, depending on Ambiente.
		/// </summary>
		protected override string GetWsdl()
		{
			return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdlGinfes() : ConfiguracaoNFSe.EnderecoWsdl;
		}

		private string GetWsdlGinfes()
		{
			return Ambiente == Ambiente.Producao ? "https://producao.ginfes.com.br/ServiceGinfesImpl?wsdl" : "https://homologacao.ginfes.com.br//ServiceGinfesImpl?wsdl";
		}

		/// <summary>
		/// Without a protocol the reply is returned as is. With one, the polled error list is used
		/// when present, otherwise the result of ConsultarLoteRpsV3 for that protocol.
		/// </summary>
		protected override object GetReturnTrasmitir(object webMethodReturn)
		{
			var protocolo = GetProtocolo(webMethodReturn);

			return !string.IsNullOrEmpty(protocolo) ? AguardarProcessamentoLote() ??
				GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetnfseCabecMsg(), GetConsultarLoteRpsEnvio(protocolo)) : webMethodReturn;
		}

		protected override object[] GetWebMethodParamsTransmitir()
		{
			return new object[]
			{
				GetnfseCabecMsg(),
				GetXmlEnviarLoteRpsEnvio()
			};
		}

		protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
		{
			return new object[]
			{
				GetXmlCancelarNfseEnvio(dados)
			};
		}

		/// <summary>
		/// NFSETransmitir is filled here because GetConsultarLoteRpsEnvio reads its Prestador, and
		/// GetNFSERetorno reports its Protocolo.
		/// </summary>
		protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
		{
			NFSETransmitir ??= new NFSETransmitir();
			NFSETransmitir.Protocolo = dados.Protocolo;
			NFSETransmitir.Prestador = dados.Prestador;

			return new object[]
			{
				GetnfseCabecMsg(),
				GetConsultarLoteRpsEnvio(dados.Protocolo)
			};
		}

		/// <summary>
		/// Any exception, such as a reply that isn't XML, yields a result carrying only the raw
		/// reply in Xml. For queries Xml is always the raw reply, since a stale Xml from an earlier
		/// transmission would not describe it.
		/// </summary>
		protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
		{
			try
			{
				return new NFSERetorno
				{
					Mensagens = GetMensagensRetorno(webMethodReturn),
					Protocolo = NFSETransmitir == null ? "" : NFSETransmitir.Protocolo,
					Xml = !string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar ? Xml : webMethodReturn.ToString(),
					XmlConsulta = webMethodReturn.ToString()
				};
			}
			catch
			{
				return new NFSERetorno() { Xml = webMethodReturn.ToString() };
			}
		}

		/// <summary>
		/// Chama os processos para transmitir a nota fiscal
		/// </summary>
		public override NFSERetorno Transmitir(NFSETransmitir dados)
		{
			// NFSETransmitir must be assigned before the parameter array is built, since
			// GetXmlEnviarLoteRpsEnvio reads it.
			ServiceName = dados.Prestador.CodigoMunicipio == 2304400 ? "ServiceGinfesImplServiceService" : "ServiceGinfesImplService";
			CurrentOperation = Operation.Transmitir;
			NFSETransmitir = dados;
			return GetNFSERetorno(GetReturnTrasmitir(GetWebService().ExecuteMethod<object>(TrasmitirWebServiceMethodName, GetWebMethodParamsTransmitir())));
		}
		public override NFSERetorno Cancelar(NFSECancelar dados)
		{
			// NFSETransmitir is left untouched, so the returned Protocolo is whatever an earlier
			// call left there, or empty if none has run.
			ServiceName = dados.Prestador.CodigoMunicipio == 2304400 ? "ServiceGinfesImplServiceService" : "ServiceGinfesImplService";
			CurrentOperation = Operation.Cancelar;
			return GetNFSERetorno(GetWebService().ExecuteMethod<object>(CancelarWebServiceMethodName, GetWebMethodParamsCancelar(dados)));
		}

		public override NFSERetorno Consultar(NFSEConsultar dados)
		{
			ServiceName = dados.Prestador.CodigoMunicipio == 2304400 ? "ServiceGinfesImplServiceService" : "ServiceGinfesImplService";
			CurrentOperation = Operation.Consultar;
			return GetNFSERetorno(GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados)));
		}

		#endregion Overrides
	}
}
