/*
 * Builds the request XML for an ISS online NFS-e web service and turns its replies into
 * NFSERetorno objects. The GetWebMethodParams overrides fill the shared NFSETransmitir state and
 * return four values: a sbyte operation code (1 transmit, 2 cancel, 3 query), user, password and
 * the serialized XML. After a transmission, GetReturnTrasmitir treats a numeric reply as the
 * protocol, waits five seconds and sends a query through the same "Execute" method. GetNFSERetorno
 * builds messages with GetMensagensRetorno. The Xml property holds the last request sent, or the
 * raw reply when no message could be extracted.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline
{
    internal sealed class NotaIssOnline : NotaEletronicaServico
    {
        public NotaIssOnline(System.Security.Cryptography.X509Certificates.X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        #region Methods

		/// <summary>
		/// Stores the serialized request in Xml as well as returning it, so GetNFSERetorno can
		/// report the request sent unless GetMensagensRetorno replaces it with the raw reply.
		/// </summary>
		private string GetXmlEnviarLoteRpsEnvio()
        {
            var xmlRequest = new Resources.Class.NFSE
            {
                IDENTIFICACAO = GetIDENTIFICACAO(),
                NOTAS = GetNOTAS()
            };

			Xml = GetXml(xmlRequest);
            return Xml;
		}

		/// <summary>
		/// The cancel request takes all its values from NFSETransmitir, which
		/// GetWebMethodParamsCancelar fills from dados before calling here; Convert.ToInt32 throws
		/// FormatException when Numero is not numeric and returns 0 when it is null.
		/// </summary>
		private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var xmlRequest = new NFSECONSULTA
            {
                IDENTIFICACAO = new IDENTIFICACAOCONSULTA
                {
                    INSCRICAO = NFSETransmitir.Prestador.InscricaoMobiliaria,
                    LOTE = System.Convert.ToInt32(NFSETransmitir.Numero),
                    SEQUENCIA = NFSETransmitir.CodigoLancamento
                }
			};

			return GetXml(xmlRequest);
		}

		private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
			return GetConsultarLoteRpsEnvio(protocolo);
		}

        /// <summary>
        /// Produces the same NFSECONSULTA body as the cancel request; the lot is identified by
        /// Numero and CodigoLancamento, which GetWebMethodParamsConsultar copies into
        /// NFSETransmitir first.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var xmlRequest = new NFSECONSULTA
            {
                IDENTIFICACAO = new IDENTIFICACAOCONSULTA
                {
                    INSCRICAO = NFSETransmitir.Prestador.InscricaoMobiliaria,
                    LOTE = System.Convert.ToInt32(NFSETransmitir.Numero),
                    SEQUENCIA = NFSETransmitir.CodigoLancamento
                }
            };

			return GetXml(xmlRequest);
        }

		/// <summary>
		/// Default address, used by GetWsdl only when the configuration supplies none.
		/// </summary>
		private string GetEnderecoWsdl()
        {
            return "http://203.0.113.10/issonline/servlet/anfse?wsdl";
        }

		/// <summary>
		/// Competence month and year are both taken from DataEmissao, so an emission in March
		/// yields MESCOMP "03" and ANOCOMP as the four-digit year; VERSAO is fixed at "1.00".
		/// </summary>
		private Resources.Class.IDENTIFICACAO GetIDENTIFICACAO()
		{
			return new Resources.Class.IDENTIFICACAO
			{
				MESCOMP = NFSETransmitir.DataEmissao.ToString("MM"),
				ANOCOMP = NFSETransmitir.DataEmissao.ToString("yyyy"),
				INSCRICAO = NFSETransmitir.Prestador.InscricaoMobiliaria,
				VERSAO = "1.00"
			};
		}

		/// <summary>
		/// Builds a lot holding exactly one NOTA, read entirely from NFSETransmitir. Prestador
		/// municipality 3502804 changes LOCAL, UFFORA, MUNICIPIOFORA and ATIVIDADE (CNAE code
		/// instead of ItemListaServico, which falls back to "0" when blank) and omits
		/// DATAVENCIMENTO. Tomador address text is cut to the field limits: BAIRRO and COMPLEMENTO
		/// to 60 characters, LOGRADOURO to 115, and a blank complemento becomes "". PREFIXO is
		/// "RUA" for municipalities 3502804 and 3527108, otherwise "R".
		/// </summary>
		private Resources.Class.NOTAS GetNOTAS()
		{
			// Aliquota is multiplied by 100, so 0.05 is sent as 5; DEDUCAO is fixed at 0. Each RET
			// flag is "S" only when its amount is above zero, so a zero or negative value gives
			// "N"; CSLL has no such flag. NOMEFANTASIA repeats the tomador's RazaoSocial.
			var notas = new Resources.Class.NOTAS
            {
				NOTA = new List<NOTA>
                {
                    new NOTA
                    {
                        // Pads Numero to 12 digits, then inserts a dash at index 8 before index 4,
                        // so the first insert does not shift the second position: "123" →
                        // "000000000123" → "00000000-0123" → "0000-0000-0123".
                        RPS = NFSETransmitir.Numero.PadLeft(12, '0').Insert(8, "-").Insert(4, "-"),
                        LOTE = System.Convert.ToInt32(NFSETransmitir.Numero),
                        SEQUENCIA = NFSETransmitir.CodigoLancamento,
                        DATAEMISSAO = NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy"),
                        HORAEMISSAO = NFSETransmitir.DataEmissao.ToString("HH:mm:ss"),
                        LOCAL = NFSETransmitir.NaturezaOperacao == NaturezaOperacao.ForaMunicipio ? "D" : NFSETransmitir.Prestador.CodigoMunicipio == 3502804 
                        ? ReturnUFLocalPrestadorServico() : "F",
                        UFFORA = NFSETransmitir.Prestador.CodigoMunicipio == 3502804 
                        ? ReturnUFPrestadorServico()
                        : NFSETransmitir.Prestador.Endereco.UF != NFSETransmitir.Tomador.Endereco.UF
                            ? NFSETransmitir.Tomador.Endereco.UF
                            : NFSETransmitir.Prestador.Endereco.UF,
                        MUNICIPIOFORA = NFSETransmitir.Prestador.CodigoMunicipio == 3502804
                        ? new int?(ReturnRaisPrestadorServico())
                        : NFSETransmitir.Prestador.Endereco.UF != NFSETransmitir.Tomador.Endereco.UF
                            ? new int?(NFSETransmitir.Tomador.Endereco.CodigoMunicipio)
                            : new int?(NFSETransmitir.Prestador.CodigoMunicipio),
                        SITUACAO = (int)NFSETransmitir.RegimeEspecialTributacao,
                        RETIDO = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "S" : "N",
                        ATIVIDADE = NFSETransmitir.Prestador.CodigoMunicipio == 3502804
                            ? NFSETransmitir.Servico.CodigoCnae.ToString()
                            : !string.IsNullOrWhiteSpace(NFSETransmitir.Servico.ItemListaServico) ? NFSETransmitir.Servico.ItemListaServico : "0",
                        ALIQUOTAAPLICADA = NFSETransmitir.Servico.Aliquota * 100,
                        DEDUCAO = 0,
                        IMPOSTO = NFSETransmitir.Servico.ValorIss,
                        RETENCAO = NFSETransmitir.Servico.ValorIssRetido,
                        OBSERVACAO = NFSETransmitir.Observacao,
                        CPFCNPJ = NFSETransmitir.Tomador.CPFCNPJ,
                        NOMERAZAO = NFSETransmitir.Tomador.RazaoSocial,
                        NOMEFANTASIA = NFSETransmitir.Tomador.RazaoSocial,
                        MUNICIPIO = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                        BAIRRO = NFSETransmitir.Tomador.Endereco.Bairro.Substring(0, System.Math.Min(60, NFSETransmitir.Tomador.Endereco.Bairro.Length)),
                        CEP = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                        PREFIXO = (NFSETransmitir.Prestador.CodigoMunicipio == 3502804 || NFSETransmitir.Prestador.CodigoMunicipio == 3527108) ? "RUA" : "R",
                        LOGRADOURO = NFSETransmitir.Tomador.Endereco.Logradouro.Substring(0, System.Math.Min(115, NFSETransmitir.Tomador.Endereco.Logradouro.Length)),
                        COMPLEMENTO = !string.IsNullOrWhiteSpace(NFSETransmitir.Tomador.Endereco.Complemento)
                            ? NFSETransmitir.Tomador.Endereco.Complemento.Substring(0, System.Math.Min(60, NFSETransmitir.Tomador.Endereco.Complemento.Length))
                            : "",
                        NUMERO = NFSETransmitir.Tomador.Endereco.Numero,
                        DENTROPAIS = "S",
                        PIS = NFSETransmitir.Servico.ValorPis,
                        RETPIS = NFSETransmitir.Servico.ValorPis > 0 ? "S" : "N",
                        COFINS = NFSETransmitir.Servico.ValorCofins,
                        RETCOFINS = NFSETransmitir.Servico.ValorCofins > 0 ? "S" : "N",
                        INSS = NFSETransmitir.Servico.ValorInss,
                        RETINSS = NFSETransmitir.Servico.ValorInss > 0 ? "S" : "N",
                        IR = NFSETransmitir.Servico.ValorIr,
                        RETIR = NFSETransmitir.Servico.ValorIr > 0 ? "S" : "N",
                        CSLL = NFSETransmitir.Servico.ValorCsll,
                        OUTRASRETENCOES = NFSETransmitir.Servico.OutrasRetencoes,
                        RETOUTRASRETENCOES = NFSETransmitir.Servico.OutrasRetencoes > 0 ? "S" : "N",
                        SERVICOS = GetSERVICOS()
                    }
                }
            };
			// Only the first installment of the first payment condition is read; an empty list at
			// either level makes FirstOrDefault yield default(DateTime), which formats the same as
			// DateTime.MinValue.
			var valorCondicaoPagamento = this.NFSETransmitir.Servico.CondicaoPagamentoList
                    .Select(x => x.Parcelas.Select(y => y.DataVencimento).FirstOrDefault()).FirstOrDefault().ToString("dd/MM/yyyy");
            if(this.NFSETransmitir.Prestador.CodigoMunicipio != 3502804)
            {
				// "01/01/2000" or a missing due date is treated as "no due date", and the emission date is sent instead.
				// For municipality 3502804, DATAVENCIMENTO is never set.
				if (valorCondicaoPagamento != "01/01/2000" && valorCondicaoPagamento != System.DateTime.MinValue.ToString("dd/MM/yyyy"))
					notas.NOTA[0].DATAVENCIMENTO = NFSETransmitir.Servico.CondicaoPagamentoList.Select(x => x.Parcelas.Select(y => y.DataVencimento).FirstOrDefault()).FirstOrDefault().ToString("dd/MM/yyyy");
                else notas.NOTA[0].DATAVENCIMENTO = this.NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy");
			}

            // The returned NOTAS always contains a single NOTA.
            return notas;
		}

        /// <summary>
        /// PrestadorServico.UF wins whenever it is not null, even if empty; the tomador's UF is
        /// consulted only when it is null. "EX" maps to "P", anything else to "F".
        /// </summary>
        public string ReturnUFLocalPrestadorServico()
        {
			var estadoPrestador = NFSETransmitir.PrestadorServico.UF;
            var estadoTomador = NFSETransmitir.Tomador.Endereco.UF;

			if (estadoPrestador != null)
            {
				return estadoPrestador == "EX" ? "P" : "F";
			}
            else
            {
				return estadoTomador == "EX" ? "P" : "F";
			}
		}

        /// <summary>
        /// A municipality code of 0 counts as unset and falls back to the tomador's municipality.
        /// </summary>
        private int ReturnRaisPrestadorServico()
        {
            return NFSETransmitir.PrestadorServico.CodigoMunicipio != 0 ? NFSETransmitir.PrestadorServico.CodigoMunicipio : NFSETransmitir.Tomador.Endereco.CodigoMunicipio;    
        }

        /// <summary>
        /// Only null triggers the fallback to the tomador's UF; an empty string is sent as is.
        /// </summary>
        private string ReturnUFPrestadorServico()
        {
            return NFSETransmitir.PrestadorServico.UF != null ? NFSETransmitir.PrestadorServico.UF : NFSETransmitir.Tomador.Endereco.UF;
        }

        /// <summary>
        /// Creates one SERVICO per entry in NFSETransmitir.Servicos, keeping their order; an empty
        /// collection gives an empty SERVICO list.
        /// </summary>
        public SERVICOS GetSERVICOS()
		{
			var result = new SERVICOS
			{
				SERVICO = new List<SERVICO>()
			};

			// Para cada registro de serviços, crie um elemento SERVICO no XML
			foreach (var registro in NFSETransmitir.Servicos)
			{
				// Only unit value, quantity and unconditional discount are sent; no line total is
				// computed here.
				result.SERVICO.Add(new Resources.Class.SERVICO()
				{
					DESCRICAO = registro.Discriminacao,
					VALORUNIT = registro.ValorServico,
					QUANTIDADE = (decimal)registro.Quantidade,
					DESCONTO = registro.DescontoIncondicionado
				});
			}

			return result;
		}

		/// <summary>
		/// A reply whose text contains "nota não encontrada" (case-insensitive) yields the single
		/// entry "0". Otherwise the reply is parsed as XML: INCONSISTENCIA elements map
		/// CODIMPORTACAO to ERRO, and only if there are none, IMPORTACAO elements map CODIMPORTACAO
		/// to STATUS. A non-XML reply or a repeated CODIMPORTACAO throws, which GetNFSERetorno
		/// catches.
		/// </summary>
		private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var result = new Dictionary<string, string>();

            if (webMethodReturn.ToString().ToLower().Contains("nota não encontrada")) result.Add("0", "Nota Não Encontrada");
            else
            {
                var nodesErrors = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("INCONSISTENCIA", namespaceAttribute: true));
                if (nodesErrors != null && nodesErrors.Count() > 0)
                {
                    foreach (var errorNode in nodesErrors)
                        result.Add(XDocumentUtils.GetNodeValue(errorNode, XDocumentUtils.ToXPathElement("CODIMPORTACAO", namespaceAttribute: false)), XDocumentUtils.GetNodeValue(errorNode, XDocumentUtils.ToXPathElement("ERRO", namespaceAttribute: false)));
                }
                else
                {
                    nodesErrors = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("IMPORTACAO", namespaceAttribute: true));
                    foreach (var errorNode in nodesErrors)
                        result.Add(XDocumentUtils.GetNodeValue(errorNode, XDocumentUtils.ToXPathElement("CODIMPORTACAO", namespaceAttribute: false)), XDocumentUtils.GetNodeValue(errorNode, XDocumentUtils.ToXPathElement("STATUS", namespaceAttribute: false)));
                }
            }

            // With no messages, Xml is replaced by the raw reply, so the caller sees the server's
            // answer instead of the request.
            if (!result.Any())
            {
                Xml = webMethodReturn.ToString();
            }

            return result;
        }

        /// <summary>
        /// A configured EnderecoWsdl takes priority; a null configuration or an empty address falls
        /// back to the default.
        /// </summary>
        protected override string GetWsdl()
        {
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetEnderecoWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// All three operations call the same "Execute" method; the operation is chosen by the
        /// sbyte code in the first parameter.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "Nfse";
            ConsultarWebServiceMethodName = CancelarWebServiceMethodName = TrasmitirWebServiceMethodName = "Execute";
        }

        /// <summary>
        /// Any exception while building messages, such as an unparsable reply or a duplicate code,
        /// yields a result holding only the raw reply text, with no messages or protocol.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml,
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString(),
                };
            }
        }

        /// <summary>
        /// int.TryParse accepts surrounding whitespace, so a reply of " 12345 " passes and is
        /// stored trimmed as "12345"; a non-numeric reply leaves Protocolo as it was. Whenever
        /// Protocolo is then non-blank, the query reply replaces the transmit reply as the return
        /// value.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            int protocol = 0;
            if (webMethodReturn != null && int.TryParse(webMethodReturn.ToString(), out protocol)) NFSETransmitir.Protocolo = webMethodReturn.ToString().Trim();
            if (!string.IsNullOrWhiteSpace(NFSETransmitir.Protocolo))
            {
                System.Threading.Thread.Sleep(5000);
                // Calls "Execute" by name; GetWebMethodParamsConsultar writes the same prestador,
                // credentials and lot back into NFSETransmitir before building the query XML.
                webMethodReturn = GetWebService().ExecuteMethod<object>("Execute", GetWebMethodParamsConsultar(new NFSEConsultar
                {
                    Prestador = NFSETransmitir.Prestador,
                    Protocolo = NFSETransmitir.Protocolo,
                    Usuario = NFSETransmitir.Usuario,
                    Senha = NFSETransmitir.Senha,
                    Lote = NFSETransmitir.Numero
                }));
            }

            return webMethodReturn;
        }

        /// <summary>
        /// The cancel XML reads from NFSETransmitir, so dados is copied into it first, creating the
        /// object if this instance has not transmitted yet.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;
            NFSETransmitir.Numero = dados.Lote;
            NFSETransmitir.CodigoLancamento = dados.CodigoLancamento;

            // Code 2 selects cancellation; the order is code, user, password, XML.
            return new object[] { System.Convert.ToSByte(2), NFSETransmitir.Usuario, NFSETransmitir.Senha, GetXmlCancelarNfseEnvio(dados) };

        }

        /// <summary>
        /// Parâmetros do Método Rest/Soap Consultar
        /// </summary>
        /// <returns>Paramêtros para o método Rest/Soap</returns>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Same pattern as cancellation, because GetConsultarLoteRpsEnvio also reads
            // NFSETransmitir.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;
            NFSETransmitir.Numero = dados.Lote;

            // Code 3 selects the query operation.
            return new object[] { System.Convert.ToSByte(3), NFSETransmitir.Usuario, NFSETransmitir.Senha, GetConsultarLoteRpsEnvio(dados.Protocolo) };
		}

        /// <summary>
        /// Parâmetros do Método Rest/Soap Transmitir
        /// </summary>
        /// <returns>Paramêtros para o método Rest/Soap</returns>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Code 1 selects transmission; NFSETransmitir must already be populated, as it is not
            // created here.
            return new object[] { System.Convert.ToSByte(1), NFSETransmitir.Usuario, NFSETransmitir.Senha, GetXmlEnviarLoteRpsEnvio() };
        }

        #endregion Methods
    }
}
