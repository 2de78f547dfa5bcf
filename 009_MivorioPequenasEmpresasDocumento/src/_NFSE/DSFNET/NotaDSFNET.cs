/*
 * Builds, signs and sends the XML requests for a municipal service-invoice web service that
 * several cities expose at the same LoteRps path, and turns its answers into NFSERetorno. Sending
 * serializes one RPS from the inherited NFSETransmitir into ReqEnvioLoteRPS, writes a SHA-1 hash
 * of fixed-width fields into it and signs the lot. The lot number from the send response's header
 * is stored as Protocolo and queried at once with consultarLote. Consulting queries the lot by
 * protocol and, when the answer holds a ConsultaNFSe element, follows with a signed
 * consultarNFSeRps request. Cancelling sends a signed request built only from NFSECancelar.
 * NFSETransmitir and the inherited Xml field are the state the builders read and GetNFSERetorno
 * reports.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET
{
	internal sealed class NotaDSFNET : NotaEletronicaServico
	{
		/// <summary>
		/// Chooses the WSDL address in GetWsdl; nothing else in this class reads it.
		/// </summary>
		private readonly MunicipioNFSe municipioNFSe;

		public NotaDSFNET(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, Ambiente ambiente, MunicipioNFSe municipioNFSe)
			: base(certificado, ambiente)
		{
			this.municipioNFSe = municipioNFSe;
		}

		#region GetMethods
		/// <summary>
		/// Takes the consultarLote answer. If it contains a ConsultaNFSe element, the note number
		/// and verification code from it drive a second, signed consultarNFSeRps call whose answer
		/// replaces the first; otherwise the answer passes through untouched. XDocument.Parse
		/// throws if the answer is not well-formed XML.
		/// </summary>
		private object GetXmlNFSe(object webMethodReturn)
		{
			var cabecalho = ConsultaNFSe.GetCabecalhoFromXml(webMethodReturn.ToString());

			if (cabecalho != null)
				return GetWebService().ExecuteMethod<object>("consultarNFSeRps", GetXmlConsultarNFSeRps(cabecalho.NumeroNFe, cabecalho.CodigoVerificacao));
			else
				return webMethodReturn;
		}

		private object GetXmlConsultarNFSeRps(int numeroNota, string codigoVerificacao)
		{
			// Values are concatenated as they stand. The Lote Id built here must equal the
			// reference passed to GetSignature below, which is why both use lote plus GetLoteId().
			var xml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><ns1:ReqConsultaNFSeRPS xmlns:ns1=\"http://localhost:8080/WsNFe2/lote\" xmlns:tipos=\"http://localhost:8080/WsNFe2/tp\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xsi:schemaLocation=\"http://localhost:8080/WsNFe2/lote http://localhost:8080/WsNFe2/xsd/ReqConsultaNFSeRPS.xsd\">" +
							"<Cabecalho><CodCidade>" + NFSETransmitir.Prestador.CodigoSiafi + "</CodCidade><CPFCNPJRemetente>" + NFSETransmitir.Prestador.CPFCNPJ + "</CPFCNPJRemetente><transacao>true</transacao><Versao>1</Versao></Cabecalho>" +
							"<Lote Id=\"lote" + GetLoteId() + "\"><NotaConsulta>" +
							"<Nota Id=\"nota" + numeroNota + "\"><InscricaoMunicipalPrestador>" + NFSETransmitir.Prestador.IM + "</InscricaoMunicipalPrestador>" +
							"<NumeroNota>" + numeroNota + "</NumeroNota><CodigoVerificacao>" + codigoVerificacao + "</CodigoVerificacao>" +
							"</Nota></NotaConsulta></Lote></ns1:ReqConsultaNFSeRPS>";

			// The signature is computed over the unsigned document and inserted just before the
			// closing root tag, so it becomes the root's last child.
			return xml.Replace("</ns1:ReqConsultaNFSeRPS>", XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xml), "lote" + GetLoteId(), Certificado) + "</ns1:ReqConsultaNFSeRPS>");
		}

		private object GetXmlReqCancelamentoNFSe(NFSECancelar dados)
		{
			// The same fixed Id serves the Lote element and the signature reference; changing one
			// without the other breaks the reference.
			var xmlLote = "loteCancelar";

			// Header, IM, number and verification code come from the cancel data rather than
			// NFSETransmitir, so cancelling does not depend on an earlier send.
			var xml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><ns1:ReqCancelamentoNFSe xmlns:ns1=\"http://localhost:8080/WsNFe2/lote\" xmlns:tipos=\"http://localhost:8080/WsNFe2/tp\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xsi:schemaLocation=\"http://localhost:8080/WsNFe2/lote http://localhost:8080/WsNFe2/xsd/ReqCancelamentoNFSe.xsd\">" +
							"<Cabecalho><CodCidade>" + dados.Prestador.CodigoSiafi + "</CodCidade><CPFCNPJRemetente>" + dados.Prestador.CPFCNPJ + "</CPFCNPJRemetente><transacao>true</transacao><Versao>1</Versao></Cabecalho>" +
							"<Lote Id=\"" + xmlLote + "\">" +
							"<Nota Id=\"nota" + dados.Numero + "\"><InscricaoMunicipalPrestador>" + dados.Prestador.IM + "</InscricaoMunicipalPrestador><NumeroNota>" + dados.Numero + "</NumeroNota><CodigoVerificacao>" + dados.CodigoVerificacao + "</CodigoVerificacao>" +
							"<MotivoCancelamento>" + System.Security.SecurityElement.Escape(dados.MotivoCancelamento) + "</MotivoCancelamento>" +
							"</Nota></Lote></ns1:ReqCancelamentoNFSe>";

			// The signature covers the document as built, including MotivoCancelamento. The reason
			// text is escaped before concatenation, so any change to it changes what is signed.
			return xml.Replace("</ns1:ReqCancelamentoNFSe>", XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xml), xmlLote, Certificado) + "</ns1:ReqCancelamentoNFSe>");
		}

		private object GetXmlConsultarLote(string numeroLote)
		{
			// Member access binds before +, so the Replace chain applies only to the second
			// literal, which holds all three tokens; a token moved into the first literal would
			// stay unreplaced. This request is sent unsigned.
			var xml = @"<?xml version=""1.0"" encoding=""UTF-8""?><ns1:ReqConsultaLote xmlns:ns1=""http://localhost:8080/WsNFe2/lote"" xmlns:tipos=""http://localhost:8080/WsNFe2/tp"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://localhost:8080/WsNFe2/lote  http://localhost:8080/WsNFe2/xsd/ReqConsultaLote.xsd"">" +
                            "<Cabecalho><CodCidade>%CodCidade%</CodCidade><CPFCNPJRemetente>%CPFCNPJRemetente%</CPFCNPJRemetente><Versao>1</Versao><NumeroLote>%NumeroLote%</NumeroLote></Cabecalho></ns1:ReqConsultaLote>"
				.Replace("%CodCidade%", NFSETransmitir.Prestador.CodigoSiafi.ToString())
				.Replace("%CPFCNPJRemetente%", NFSETransmitir.Prestador.CPFCNPJ)
				.Replace("%NumeroLote%", numeroLote);

			return xml;
		}

		private string GetXmlReqEnvioLoteRPS()
		{
			var reqEnvioLoteRPS = new ReqEnvioLoteRPS { Cabecalho = GetReqEnvioLoteRPSCabecalho(), Lote = GetTpLote() };
			SetSpecifiedProperty(reqEnvioLoteRPS);

			reqEnvioLoteRPS.Lote.RPS[0].Assinatura = new byte[] { 0X01, 0X02 };

			// Stores the signed text in the inherited Xml field, which GetNFSERetorno returns as
			// its Xml after a transmission instead of the raw response.
			Xml = GetXMLAssinado(GetXml(reqEnvioLoteRPS), reqEnvioLoteRPS.Lote.Id);
			return Xml;
		}

		private string GetXMLAssinado(string xml, string id)
		{
			// Removes empty xmlns declarations, gives the root the ns1 prefix with the tipos, xsi
			// and schemaLocation declarations, and writes the hex hash from GetAssinatura where
			// the serialized Assinatura text AQI= appears. All of this runs before signing so the
			// signature covers the final text; the root opening tag must match the serializer's
			// output exactly or the prefix is never added.
			xml = xml.Replace(" xmlns=\"\"", "").Replace("</ReqEnvioLoteRPS>", "</ns1:ReqEnvioLoteRPS>").Replace("<ReqEnvioLoteRPS xmlns=\"http://localhost:8080/WsNFe2/lote\">", "<ns1:ReqEnvioLoteRPS xmlns:ns1=\"http://localhost:8080/WsNFe2/lote\" xmlns:tipos=\"http://localhost:8080/WsNFe2/tp\" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xsi:schemaLocation=\"http://localhost:8080/WsNFe2/lote http://localhost:8080/WsNFe2/xsd/ReqEnvioLoteRPS.xsd\">").Replace("AQI=", GetAssinatura());
			return xml.Replace("</ns1:ReqEnvioLoteRPS>", XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xml), id, Certificado) + "</ns1:ReqEnvioLoteRPS>");
		}

		private string GetAssinatura()
		{
			// Field order and widths: prestador IM at 11, literal NF padded to 5, number at 12,
			// issue date as yyyyMMdd, tributação letter padded to 2, N for Status.Normal else S,
			// ISS retained S or N, service and deduction values at 15 each, CNAE at 10 and tomador
			// CPF/CNPJ at 14. Any change in a width or in the order changes the hash.
			var stringSignature = string.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}", NFSETransmitir.Prestador.IM.GetNumber(11), "NF   ", NFSETransmitir.Numero.GetNumber(12), NFSETransmitir.DataEmissao.ToString("yyyyMMdd"), GetTributacao().ToString().PadRight(2), (NFSETransmitir.Status == _NFSE.Resources.Enums.Status.Normal) ? "N" : "S", GetIISRetido(), NFSETransmitir.Servico.ValorServico.GetNumber(15), NFSETransmitir.Servico.ValorDeducoes.GetNumber(15), NFSETransmitir.Servico.CodigoCnae.GetNumber(10), NFSETransmitir.Tomador.CPFCNPJ.GetNumber(14));

			string assinatura = string.Empty;

			// SHA-1 yields 20 bytes, each written as two lowercase hex digits, so the result is
			// always 40 characters.
			foreach (byte caracter in new SHA1CryptoServiceProvider().ComputeHash(ConvertUtils.StringToStream(stringSignature)))
				assinatura += caracter.ToString("x2");

			return assinatura;
		}
		#endregion

		#region Auxiliares
		/// <summary>
		/// With no response or no Cabecalho text, falls back to the Protocolo already held, which
		/// may be null. A parsed header with Sucesso true overwrites Protocolo with its NumeroLote
		/// and returns it; a header without success returns null, so the caller keeps the send
		/// response.
		/// </summary>
		private string GetNumeroLote(object webMethodReturn)
		{
			if (webMethodReturn == null || !webMethodReturn.ToString().Contains("Cabecalho"))
				return NFSETransmitir.Protocolo;

			var cabecalho = Cabecalho.GetCabecalhoFromXml(webMethodReturn.ToString());

			return cabecalho.Sucesso ? (NFSETransmitir.Protocolo = cabecalho.NumeroLote.ToString()) : null;
		}

		private string GetInscricaoMunicipalTomador()
		{
			// The tomador's IM is sent only when the tomador is in the prestador's municipality; a
			// different municipality, or a null or empty IM, yields an empty string.
			var inscricaoMunicipalTomador = NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio ? NFSETransmitir.Tomador.IM : string.Empty;
			return string.IsNullOrEmpty(inscricaoMunicipalTomador) ? string.Empty : inscricaoMunicipalTomador;
		}

		private string GetLoteId()
		{
			// The same value builds the lote and rps Ids in GetTpLote and the lote Id signed in
			// GetXmlConsultarNFSeRps.
			return NFSETransmitir.Serie + NFSETransmitir.Numero;
		}

		private ReqEnvioLoteRPSCabecalho GetReqEnvioLoteRPSCabecalho()
		{
			// Time of day is dropped, so dtInicio and dtFim both fall on the issue date.
			var dataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day);

			// QtdRPS and both totals describe the single RPS built by GetTpLote, so the totals
			// equal that one service's values.
			return new ReqEnvioLoteRPSCabecalho
			{
				CodCidade = (uint)NFSETransmitir.Prestador.CodigoSiafi,
				CPFCNPJRemetente = NFSETransmitir.Prestador.CPFCNPJ,
				RazaoSocialRemetente = NFSETransmitir.Prestador.RazaoSocial,
				transacao = true,
				dtInicio = dataEmissao,
				dtFim = dataEmissao,
				QtdRPS = "1",
				ValorTotalServicos = NFSETransmitir.Servico.ValorServico,
				ValorTotalDeducoes = NFSETransmitir.Servico.ValorDeducoes,
				Versao = 1,
				MetodoEnvio = tpMetodoEnvio.WS
			};
		}

		private tpLote GetTpLote()
		{
			var loteStr = GetLoteId();

			// Builds the lot's single RPS. CodigoAtividade pads the CNAE on the right with zeros
			// to nine characters, so 1234567 becomes 123456700; an empty e-mail is sent as "-";
			// DataEmissaoRPS keeps the time but drops fractions of a second.
			return new tpLote
			{
				Id = "lote" + loteStr,
				RPS = new[]
            	{
            		new tpRPS
            		{
            			// The rps prefix keeps the RPS Id distinct from the Lote Id, which is the
            			// one signed.
            			Id = "rps" + loteStr,
            			InscricaoMunicipalPrestador = Convert.ToInt64(NFSETransmitir.Prestador.IM),
            			RazaoSocialPrestador = NFSETransmitir.Prestador.RazaoSocial,
            			TipoRPS = tpTipoRPS.RPS,
            			SerieRPS = tpSerieRPS.NF,
						NumeroRPS = Convert.ToInt64(NFSETransmitir.Numero),
						DataEmissaoRPS = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
            			SituacaoRPS = tpSituacaoRPS.N,
            			SeriePrestacao = Convert.ToSByte(NFSETransmitir.Serie),
            			InscricaoMunicipalTomador = GetInscricaoMunicipalTomador(),
            			CPFCNPJTomador = NFSETransmitir.Tomador.CPFCNPJ,
            			DocTomadorEstrangeiro = NFSETransmitir.Tomador.IndicadorEstrangeiro,
            			RazaoSocialTomador = NFSETransmitir.Tomador.RazaoSocial,
            			TipoLogradouroTomador = "Rua",
            			LogradouroTomador = NFSETransmitir.Tomador.Endereco.Logradouro,
            			NumeroEnderecoTomador = NFSETransmitir.Tomador.Endereco.Numero,
            			TipoBairroTomador = "Bairro",
            			BairroTomador = NFSETransmitir.Tomador.Endereco.Bairro,
            			CidadeTomador = (uint)NFSETransmitir.Tomador.Endereco.CodigoSiafi,
            			CidadeTomadorDescricao = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
            			CEPTomador = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
            			EmailTomador = string.IsNullOrEmpty(NFSETransmitir.Tomador.Email) ? "-" : NFSETransmitir.Tomador.Email,
            			CodigoAtividade = NFSETransmitir.Servico.CodigoCnae.ToString().PadRight(9, '0'),
            			AliquotaAtividade = NFSETransmitir.Servico.Aliquota,
            			TipoRecolhimento = GetRecolimento(),
            			MunicipioPrestacao = (uint)NFSETransmitir.Prestador.CodigoSiafi,
            			MunicipioPrestacaoDescricao = NFSETransmitir.Prestador.Endereco.DescricaoMunicipio,
            			Operacao = tpOperacao.A,
            			Tributacao = GetTributacao(),
            			ValorPIS = NFSETransmitir.Servico.ValorPis,
            			ValorCOFINS = NFSETransmitir.Servico.ValorCofins,
            			ValorINSS = NFSETransmitir.Servico.ValorInss,
            			ValorIR = NFSETransmitir.Servico.ValorIr,
            			ValorCSLL = NFSETransmitir.Servico.ValorCsll,
            			AliquotaPIS = NFSETransmitir.Servico.AliquotaPis,
            			AliquotaCOFINS = NFSETransmitir.Servico.AliquotaCofins,
            			AliquotaINSS = NFSETransmitir.Servico.AliquotaInss,
            			AliquotaIR = NFSETransmitir.Servico.AliquotaIr,
            			AliquotaCSLL = NFSETransmitir.Servico.AliquotaCsll,
            			DescricaoRPS = string.Empty,
            			DDDPrestador = string.Empty,
            			TelefonePrestador = string.Empty,
            			DDDTomador = string.Empty,
            			TelefoneTomador = string.Empty,
            			MotCancelamento = string.Empty,
            			CPFCNPJIntermediario = string.Empty,
            			Itens = GetItens()
            		}
            	}
			};
		}

		private tpTipoRecolhimento GetRecolimento()
		{
			// R when IssRetido is Confirmacao.Sim, A for any other value.
			return (NFSETransmitir.Servico.IssRetido == Confirmacao.Sim) ? tpTipoRecolhimento.R : tpTipoRecolhimento.A;
		}

		private tpTributacao GetTributacao()
		{
			// Maps the taxation type to the service's letter code; any value not listed falls to
			// C, the same letter as IsentaDeISS.
			switch (NFSETransmitir.Servico.TipoTributacao)
			{
				case TipoTributacao.IsentaDeISS:
					return tpTributacao.C;
				case TipoTributacao.NaoIncidenciaNoMunicipio:
					return tpTributacao.E;
				case TipoTributacao.Imune:
					return tpTributacao.F;
				case TipoTributacao.ExigibiliddSuspDecJProcA:
					return tpTributacao.K;
				case TipoTributacao.NaoTributavel:
					return tpTributacao.N;
				case TipoTributacao.Tributavel:
					return tpTributacao.T;
				case TipoTributacao.TributavelFixo:
					return tpTributacao.G;
				case TipoTributacao.TributavelSN:
					return tpTributacao.H;
				case TipoTributacao.MicroEmpreendedorIndividual:
					return tpTributacao.M;
				default:
					return tpTributacao.C;
			}
		}

		private tpItens[] GetItens()
		{
			return new[]
			{
				new tpItens
				{
					// One item carries the whole service. ValorUnitario is the total divided by
					// the quantity, so 300 over 4 gives 75; a Quantidade of zero makes the decimal
					// division throw DivideByZeroException.
					DiscriminacaoServico = NFSETransmitir.Servico.Discriminacao,
					Quantidade = (decimal)NFSETransmitir.Servico.Quantidade,
					Tributavel = tpItemTributavel.S,
					ValorTotal = NFSETransmitir.Servico.ValorServico,
					ValorUnitario = NFSETransmitir.Servico.ValorServico / (decimal)NFSETransmitir.Servico.Quantidade
				}
			};
		}

		/// <summary>
		/// Errors and alerts are keyed by code; texts sharing a code are joined under one key.
		/// A response containing "error" but neither tag is stored whole under an empty key.
		/// </summary>
		private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
		{
			var mensagens = new Dictionary<string, string>();

			var erros = new Erros();
			var alertas = new Erros();

			// Tags are detected by plain substring search before any parsing.
			if (webMethodReturn.ToString().Contains("<Erros>") || webMethodReturn.ToString().Contains("<Alertas>"))
			{
				erros = Erros.GetErrosFromXml(webMethodReturn.ToString());
				alertas = Erros.GetAlertasFromXml(webMethodReturn.ToString());
				if ((erros != null && erros.Erro.Count > 0) || (alertas != null && alertas.Erro.Count > 0))
				{
					// Errors are added before alerts, so when a code appears in both, the alert
					// text follows the error text after a line break.
					foreach (var erro in erros.Erro)
						mensagens[erro.Codigo.ToString()] = (mensagens.TryGetValue(erro.Codigo.ToString(), out var anterior) ? anterior + "\r\n" : "") + erro.Descricao;
					foreach (var erro in alertas.Erro)
						mensagens[erro.Codigo.ToString()] = (mensagens.TryGetValue(erro.Codigo.ToString(), out var anterior) ? anterior + "\r\n" : "") + erro.Descricao;
				}
			}
			else if (webMethodReturn.ToString().Contains("error"))
			{
				mensagens.Add("", webMethodReturn.ToString());
			}

			return mensagens;
		}

		private string GetIISRetido()
		{
			// Derived from GetRecolimento so the S/N flag in the hashed record agrees with
			// TipoRecolhimento in the RPS.
			return (GetRecolimento() == tpTipoRecolhimento.A) ? "N" : "S";
		}
		#endregion

		#region Inherited

		protected override void InitializeParameters()
		{
			ServiceName = "LoteRpsService";

			// Any Ambiente other than Producao sends through testeEnviar.
			TrasmitirWebServiceMethodName = (Ambiente == Ambiente.Producao) ? "enviar" : "testeEnviar";
			CancelarWebServiceMethodName = "cancelar";
			ConsultarWebServiceMethodName = "consultarLote";
		}

		protected override string GetWsdl()
		{
			// Each listed city has its own host for the same LoteRps.jws service; an unlisted
			// municipality gets an empty address.
			switch (municipioNFSe)
			{
				case MunicipioNFSe.CampinasSP:
					return "http://issdigital.campinas.sp.gov.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.UberlandiaMG:
					return "http://udigital.uberlandia.mg.gov.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.BelemPA:
					return "http://www.issdigitalbel.com.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.CampoGrandeMS:
					return "http://issdigital.pmcg.ms.gov.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.NovaIguacuRJ:
					return "http://www.issmaisfacil.com.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.TeresinaPI:
					return "http://www.issdigitalthe.com.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.SaoLuisMA:
					return "http://www.issdigitalslz.com.br/WsNFe2/LoteRps.jws?wsdl";
				case MunicipioNFSe.SorocabaSP:
					return "http://www.issdigitalsod.com.br/WsNFe2/LoteRps.jws?wsdl";
				default:
					return string.Empty;
			}
		}

		/// <summary>
		/// After a send, the lot is queried at once, so the caller receives the consultarLote
		/// answer rather than the send's; when GetNumeroLote returns null, the send response is
		/// returned as is.
		/// </summary>
		protected override object GetReturnTrasmitir(object webMethodReturn)
		{
			var numeroLote = GetNumeroLote(webMethodReturn);

			return numeroLote != null ? GetWebService().ExecuteMethod<object>("consultarLote", GetXmlConsultarLote(numeroLote)) : webMethodReturn;
		}

		protected override object[] GetWebMethodParamsTransmitir()
		{
			return new object[] { GetXmlReqEnvioLoteRPS() };
		}

		protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
		{
			return new object[] { GetXmlReqCancelamentoNFSe(dados) };
		}

		protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
		{
			// The consult builders read Prestador and Protocolo from NFSETransmitir, so a
			// Consultar without an earlier send needs this instance; the protocol set here is also
			// what GetNFSERetorno reports.
			if (NFSETransmitir == null)
				NFSETransmitir = new NFSETransmitir();

			NFSETransmitir.Protocolo = dados.Protocolo;
			NFSETransmitir.Prestador = dados.Prestador;

			return new object[] { GetXmlConsultarLote(dados.Protocolo) };
		}

		protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
		{
			try
			{
				// Xml is the raw response when nothing was stored yet or the operation is
				// Consultar, provided the response yields no messages; otherwise it is the stored
				// request. XmlConsulta always holds the raw response.
				return new NFSERetorno
					{
						Mensagens = GetMensagensRetorno(webMethodReturn),
						Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                        Xml = (string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar) && GetMensagensRetorno(webMethodReturn).Count == 0 ? webMethodReturn.ToString() : Xml,
						XmlConsulta = webMethodReturn.ToString()
					};
			}
			catch
			{
				// Any exception while building the result, including one from parsing the
				// response, yields only the stored request followed by the raw response.
				return new NFSERetorno { Xml = Xml + webMethodReturn.ToString() };
			}
		}

		public override NFSERetorno Consultar(NFSEConsultar dados)
		{
			// Order: consultarLote with the protocol, then GetXmlNFSe may issue consultarNFSeRps,
			// then the last answer is wrapped.
			return GetNFSERetorno(GetXmlNFSe(GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados))));
		}
		#endregion
	}
}
