/*
 * Builds and reads the XML messages for an NFS-e web service: sending a batch of RPS, querying a
 * batch by protocol, and cancelling an NFS-e, on top of NotaEletronicaServico. The protected
 * overrides supply the request payloads, the web method names and the handling of each reply. Most
 * request builders read the inherited NFSETransmitir object, so a query first fills that object
 * with the protocol and provider it was given. After a batch is sent, its protocol is polled until
 * the batch settles or the attempts run out. Replies become code-to-message pairs, or are kept
 * whole as XML on success.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Agili.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using AgiliXml = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Agili.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Agili
{
    internal sealed class NotaAgili : NotaEletronicaServico
	{
		public NotaAgili(X509Certificate2 certificado, Ambiente ambiente)
			: base(certificado, ambiente) { }

		
		#region PrivateFunctions

		/// <summary>
		/// Polls ConsultarLoteRps with at most five calls. The first call is passed a delay of 0
		/// and later calls 12000. The loop stops once Situacao reaches 3 or more. If every reply
		/// has Situacao 2, five calls are made and the fifth reply is returned unchanged.
		/// </summary>
		private AgiliXml.ConsultarLoteRpsResposta AguardarProcessamentoLote(string protocolo)
		{
			int intentos = 0;
			AgiliXml.ConsultarLoteRpsResposta result = null;
			do
			{
				result = ThreadUtils.WaitAndExecute(delegate
				{
					var webMethodReturn = GetWebService().ExecuteMethod<string>("ConsultarLoteRps", GetXmlConsultarSituacaoLoteRpsEnvio(protocolo));
					return XmlUtils.Deserializar<AgiliXml.ConsultarLoteRpsResposta>(webMethodReturn);
				}, intentos == 0 ? 0 : 12000);
				intentos++;
			} while (result.Situacao < 3 && intentos < 5);
			return result;
		}

		/// <summary>
		/// Builds the query body used while polling. It carries the same content as
		/// GetConsultarLoteRpsEnvio, with the provider taken from NFSETransmitir.
		/// </summary>
		private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
		{
			var dados = new AgiliXml.ConsultarLoteRpsEnvio
			{
				Protocolo = protocolo,
				Prestador = new AgiliXml.tcIdentificacaoPrestador
				{
					CpfCnpj = new AgiliXml.tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
					InscricaoMunicipal = NFSETransmitir.Prestador.IM,
				},
			};
			return GetXml(dados);
		}

		/// <summary>
		/// Wraps exactly one RPS in a batch, so QuantidadeRps is fixed at 1.
		/// </summary>
		private string GetXmlEnviarLoteRpsEnvio()
		{
			var dados = new AgiliXml.EnviarLoteRpsEnvio
			{
				LoteRps = new AgiliXml.tcLoteRps
				{
					Id = "lote",
					versao = "1.00",
					QuantidadeRps = 1,
					NumeroLote = NFSETransmitir.Serie + NFSETransmitir.Numero,
					CpfCnpj = new AgiliXml.tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
					InscricaoMunicipal = NFSETransmitir.Prestador.IM,
					ListaRps = GetListaRps(),
				},
			};
			// SetSpecifiedProperty is applied to the object graph before it is serialized below.
			SetSpecifiedProperty(dados);
			// GetXml is given the nfse schema and the XML signature schema resources. The result
			// is kept in Xml, so GetNFSERetorno returns this request unless a success reply
			// replaces it.
			Xml = GetXml(dados, Properties.Resources.Agili_nfse, Properties.Resources.Agili_xmldsig_core_schema20020212);
			return Xml;
		}

		/// <summary>
		/// Reads the Protocolo node of the reply into NFSETransmitir.Protocolo. A null reply leaves
		/// the stored protocol as it was. Any failure is rethrown with the reply text as the
		/// message, and the original exception is dropped.
		/// </summary>
		private string GetProtocolo(object webMethodReturn)
		{
			try
			{
				if (webMethodReturn != null)
					NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn), XDocumentUtils.ToXPathElement("Protocolo", false), null, false);
				return NFSETransmitir.Protocolo;
			}
			catch
			{
				throw new Exception(webMethodReturn.ToString());
			}
		}

		private string GetConsultarLoteRpsEnvio(string protocolo)
		{
			var dados = new AgiliXml.ConsultarLoteRpsEnvio
			{
				Prestador = new AgiliXml.tcIdentificacaoPrestador
				{
					CpfCnpj = new AgiliXml.tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
					InscricaoMunicipal = NFSETransmitir.Prestador.IM,
				},
				Protocolo = protocolo,
			};
			return GetXml(dados);
		}

		/// <summary>
		/// Id joins Numero then Serie, the reverse of the order used for NumeroLote. DataEmissao is
		/// rebuilt field by field, which drops fractions of a second and leaves the DateTime Kind
		/// Unspecified.
		/// </summary>
		private AgiliXml.tcDeclaracaoPrestacaoServico[] GetListaRps()
		{
			return new AgiliXml.tcDeclaracaoPrestacaoServico[]
			{
				new AgiliXml.tcDeclaracaoPrestacaoServico
				{
					InfDeclaracaoPrestacaoServico = new AgiliXml.tcInfDeclaracaoPrestacaoServico
					{
						Rps = new AgiliXml.tcInfRps
						{
							Id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
							IdentificacaoRps = new AgiliXml.tcIdentificacaoRps
							{
								Numero = NFSETransmitir.Numero,
								Serie = NFSETransmitir.Serie,
								Tipo = 1,
							},
							Status = (sbyte)NFSETransmitir.Status,
							DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month, NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
						},
						OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
						IncentivoFiscal = (sbyte)NFSETransmitir.IncentivadorCultural,
						RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
						Servico = GetServico(),
						Prestador = GetPrestador(),
						Tomador = GetTomador(),
					},
				}
			};
		}

		/// <summary>
		/// Takes the provider and number from the cancellation request, not from NFSETransmitir.
		/// </summary>
		private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
		{
			var entidade = new AgiliXml.CancelarNfseEnvio
			{
				Pedido = new AgiliXml.tcPedidoCancelamento
				{
					InfPedidoCancelamento = new AgiliXml.tcInfPedidoCancelamento
					{
						Id = "cancel",
						CodigoCancelamento = (sbyte)dados.TipoCancelamento,
						IdentificacaoNfse = new AgiliXml.tcIdentificacaoNfse
						{
							CpfCnpj = new AgiliXml.tcCpfCnpj { Item = dados.Prestador.CPFCNPJ },
							InscricaoMunicipal = dados.Prestador.IM,
							CodigoMunicipio = dados.Prestador.CodigoMunicipio,
							Numero = dados.Numero,
						},
					}
				}
			};
			return GetXml(entidade);
		}

		private AgiliXml.tcDadosTomador GetTomador()
		{
			// The document type is chosen by length: a 14-digit value (over 11) is tagged Cnpj,
			// and an 11-digit value is tagged Cpf.
			return new AgiliXml.tcDadosTomador
			{
				RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
				IdentificacaoTomador = new AgiliXml.tcIdentificacaoTomador
				{
					CpfCnpj = new AgiliXml.tcCpfCnpj
					{
						Item = NFSETransmitir.Tomador.CPFCNPJ,
						ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? AgiliXml.ItemChoiceType.Cnpj : AgiliXml.ItemChoiceType.Cpf,
					},
					InscricaoMunicipal = GetInscricaoMunicipalTomador(),
				},
				Endereco = new AgiliXml.tcEndereco
				{
					Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
					Numero = NFSETransmitir.Tomador.Endereco.Numero,
					Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
					Cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
					CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
					Uf = NFSETransmitir.Tomador.Endereco.UF,
				},
				Contato = new AgiliXml.tcContato
				{
					Telefone = NFSETransmitir.Tomador.Telefone,
					Email = NFSETransmitir.Tomador.Email,
				},
			};
		}

		/// <summary>
		/// Sends the client's municipal registration only when the client's city code matches the
		/// provider's; otherwise it returns null.
		/// </summary>
		private string GetInscricaoMunicipalTomador()
		{
			return NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio ? NFSETransmitir.Tomador.IM : null;
		}

		private AgiliXml.tcIdentificacaoPrestador GetPrestador()
		{
			return new AgiliXml.tcIdentificacaoPrestador
			{
				CpfCnpj = new AgiliXml.tcCpfCnpj { Item = NFSETransmitir.Prestador.CPFCNPJ },
				InscricaoMunicipal = NFSETransmitir.Prestador.IM,
			};
		}

		/// <summary>
		/// decimal.Round with no mode rounds halves to even, so 10.125 becomes 10.12 and 10.135
		/// becomes 10.14. Aliquota is passed through without rounding.
		/// </summary>
		private AgiliXml.tcDadosServico GetServico()
		{
			return new AgiliXml.tcDadosServico
			{
				CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
				CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
				Discriminacao = NFSETransmitir.Servico.Discriminacao,
				ItemListaServico = NFSETransmitir.Servico.ItemListaServico,
				CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
				Valores = new AgiliXml.tcValoresDeclaracaoServico
				{
					ValorServicos = decimal.Round(NFSETransmitir.Servico.ValorServico, 2),
					ValorDeducoes = decimal.Round(NFSETransmitir.Servico.ValorDeducoes, 2),
					ValorPis = decimal.Round(NFSETransmitir.Servico.ValorPis, 2),
					ValorIr = decimal.Round(NFSETransmitir.Servico.ValorIr, 2),
					ValorCsll = decimal.Round(NFSETransmitir.Servico.ValorCsll, 2),
					ValorIss = decimal.Round(NFSETransmitir.Servico.ValorIss, 2),
					Aliquota = NFSETransmitir.Servico.Aliquota,
				},
				IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
				ExigibilidadeISS = (sbyte)NFSETransmitir.Servico.ExigibilidadeIss,
				NumeroProcesso = NFSETransmitir.Servico.NumeroProcesso,
			};
		}

		/// <summary>
		/// Error lists become entries keyed by Codigo, each pairing Mensagem with Correcao on a new
		/// line. Dictionary.Add throws on a repeated code. Success payloads (an NFS-e list or a
		/// cancellation) replace Xml with the raw reply, and the returned dictionary is empty.
		/// </summary>
		private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
		{
			var mensagensRetorno = new Dictionary<string, string>();
			object item = GetItens(webMethodReturn.ToString());
			if (item is AgiliXml.ListaMensagemRetorno)
			{
				foreach (var mensagem in ((AgiliXml.ListaMensagemRetorno)item).MensagemRetorno.ToList())
					mensagensRetorno.Add(mensagem.Codigo, string.Format("{0}{2}Correção: {1}", mensagem.Mensagem, mensagem.Correcao, Environment.NewLine));
			}
			else if (item is AgiliXml.ConsultarLoteRpsRespostaListaNfse || item is AgiliXml.tcCancelamentoNfse)
				this.Xml = webMethodReturn.ToString();
			return mensagensRetorno;
		}

		/// <summary>
		/// Picks the reply type by substring: any text containing ConsultarLoteRpsResposta is read
		/// as a batch query reply, and everything else as a cancellation reply.
		/// </summary>
		private object GetItens(string xmlWebMethodReturn)
		{
			if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
				return XmlUtils.Deserializar<AgiliXml.ConsultarLoteRpsResposta>(xmlWebMethodReturn).Item;
			return XmlUtils.Deserializar<AgiliXml.CancelarNfseResposta>(xmlWebMethodReturn).Item;
		}
		#endregion

		/// <summary>
		/// Only Ambiente.Producao selects the production address; every other value gets the
		/// homologation one.
		/// </summary>
		protected override string GetWsdl()
		{
			return Ambiente == Ambiente.Producao ? "http://Producao" : "http://Homologacao";
		}

		/// <summary>
		/// Sets the service and web method names that the inherited workflow invokes for transmit,
		/// query and cancel.
		/// </summary>
		protected override void InitializeParameters()
		{
			this.ServiceName = "NFSEServices";
			this.TrasmitirWebServiceMethodName = "RecepcionarLoteRps";
			this.ConsultarWebServiceMethodName = "ConsultarLoteRps";
			this.CancelarWebServiceMethodName = "CancelarNfse";
		}

		protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
		{
			// If reading messages fails for any reason, the catch returns only the raw reply as
			// Xml, with no messages or protocol.
			try
			{
				return new NFSERetorno
				{
					Mensagens = GetMensagensRetorno(webMethodReturn),
					Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
					Xml = Xml,
				};
			}
			catch
			{
				return new NFSERetorno { Xml = webMethodReturn.ToString() };
			}
		}

		/// <summary>
		/// Sending returns only a protocol, so the value handed back is the last poll reply for
		/// that protocol.
		/// </summary>
		protected override object GetReturnTrasmitir(object webMethodReturn)
		{
			string protocolo = GetProtocolo(webMethodReturn);
			return AguardarProcessamentoLote(protocolo);
		}

		protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
		{
			return new object[]
			{
				GetXmlCancelarNfseEnvio(dados)
			};
		}

		/// <summary>
		/// Creates NFSETransmitir when absent, because GetNFSERetorno reads its Protocolo. The
		/// provider is copied over so the request and any later polling use the queried provider.
		/// </summary>
		protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
		{
			if (NFSETransmitir == null)
				NFSETransmitir = new NFSETransmitir();
			NFSETransmitir.Protocolo = dados.Protocolo;
			NFSETransmitir.Prestador = dados.Prestador;
			return new object[]
			{
				GetConsultarLoteRpsEnvio(dados.Protocolo)
			};
		}

		protected override object[] GetWebMethodParamsTransmitir()
		{
			return new object[]
			{
				GetXmlEnviarLoteRpsEnvio()
			};
		}
	}
}
