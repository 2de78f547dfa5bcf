/*
 * Builds, signs and sends NFS-e requests to Cariacica's SOAP services, and reads their replies, as
 * a NotaEletronicaServico subclass. For transmission, NFSETransmitir data is mapped into the
 * Tbnfd, Nfd, Tbservico and Tbfatura serialization classes. The result is serialized into the
 * shared Xml property, signed with the certificate and wrapped in an nfdEntrada envelope with the
 * user CPF and a password hash. Consultation instead wraps a tc_nfd_consulta receipt in an
 * nfdSaida envelope. GetReturnTrasmitir stores any returned receipt code as the protocol, and
 * GetNFSERetorno turns error replies into messages or otherwise replaces Xml with the returned
 * document.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Servico = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources.Servico;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica
{
    /// <summary>
    /// The protected overrides below supply Cariacica-specific endpoints, request bodies and reply
    /// parsing to NotaEletronicaServico.
    /// </summary>
    internal sealed class NotaNfseCariacica : NotaEletronicaServico
    {
        /// <summary>
        /// Last non-empty protocol passed to GetWebMethodParamsConsultar; GetNFSERetorno reports it
        /// when NFSETransmitir is null.
        /// </summary>
        private string numeroProtocolo = string.Empty;

        public NotaNfseCariacica(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

		/// <summary>
		/// Replaces the transmission credentials with a fixed test login; only
		/// GetWebMethodParamsTransmitir calls it, in homologation, before GetXmlEnvio reads Usuario
		/// and Senha.
		/// </summary>
		private void SetLoginTransmissao()
		{

			NFSETransmitir.Usuario = "555.555.555-55";
			NFSETransmitir.Senha = "1234";
		}

		private string GetXmlEnvio()
        {			
			// Serializes first and keeps the result in Xml, because the signature is computed over
			// that document and then spliced into the same string.
			Xml = GetXml(GetTbnfd());
			var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(Xml), "", Certificado);
			// Places the signature just inside the closing tbnfd tag; if that exact tag text is
			// not in Xml, Replace returns the string unchanged.
			Xml = Xml.Replace("</tbnfd>", signature + "</tbnfd>");
			// The signed XML goes in a CDATA section so it travels as text inside the envelope;
			// the password is sent only as its hash, and the municipality code comes from the
			// provider.
			return "<tns:nfdEntrada xmlns:tns=\"http://webservices.sil.com/\"><cpfUsuario>" + NFSETransmitir.Usuario + "</cpfUsuario><hashSenha>" + CalcularHashSenha(NFSETransmitir.Senha) + "</hashSenha>" + string.Format("<codigoMunicipio>{0}</codigoMunicipio><nfd><![CDATA[{1}]]></nfd></tns:nfdEntrada>", NFSETransmitir.Prestador.CodigoMunicipio, Xml);
        }        

        private string GetConsultarLoteRpsEnvio(NFSEConsultar nfseConsultar)
        {
            // The receipt asks for one note under the protocol being consulted; datahora is sent
            // empty and codmunicipio is a fixed code.
            var recibo = new tc_nfd_consulta
            {
                recibo = new tc_recibo
                {
                    codrecibo = nfseConsultar.Protocolo,
                    datahora = "",
                    numeronotas = "1",
                    codmunicipio = "3"
                }
            };

            // Unlike transmission, the credentials come from the NFSEConsultar argument, and the
            // provider's municipal registration is sent alongside the receipt.
            return "<tns:nfdSaida xmlns:tns=\"http://webservices.sil.com/\"><cpfUsuario>" + nfseConsultar.Usuario + "</cpfUsuario><hashSenha>" + CalcularHashSenha(nfseConsultar.Senha) + "</hashSenha><inscricaoMunicipal>" + nfseConsultar.Prestador.IM + "</inscricaoMunicipal><recibo><![CDATA[" + GetXml(recibo) + "]]></recibo></tns:nfdSaida>";
        }

		/// <summary>
		/// Hashes the UTF-8 bytes with the default algorithm from HashAlgorithm.Create() and
		/// returns the raw digest Base64-encoded, not as hexadecimal text.
		/// </summary>
		private string CalcularHashSenha(string senha)
		{
			var hexaDecimal = System.Security.Cryptography.HashAlgorithm.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(senha));
			return Convert.ToBase64String(hexaDecimal);
		}

		/// <summary>
		/// Two tests choose the code. A non-zero service municipality equal to the provider's gives
		/// the 51x pair, and anything else gives the 61x pair. Retained ISS then picks the member
		/// ending in 2. Example: service municipality 0 with ISS retained yields 612.
		/// </summary>
		private string GetCodNaturezaOperacao()
		{
			if (NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico != 0
				&& NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico == NFSETransmitir.Prestador.CodigoMunicipio)
				return NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "512" : "511";

			return NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "612" : "611";
		}

		/// <summary>
		/// Compares the provider's and taker's address municipality codes, not the service
		/// municipality used by GetCodNaturezaOperacao, and returns lowercase text.
		/// </summary>
		private string GetTributadonomunicipio()
		{
			if (NFSETransmitir.Prestador.Endereco.CodigoMunicipio == NFSETransmitir.Tomador.Endereco.CodigoMunicipio)
				return "true";
			return "false";
		}

        private Tbnfd GetTbnfd()
        {
            return new Tbnfd
			{
                Nfd = GetNfd()
            };
        }

		private Nfd GetNfd()
		{
			// Number, series and city code are fixed values, the emission date is today's local
			// date as dd/MM/yyyy, and the taker's company name fills both name fields. Tppessoa is
			// J when CPFCNPJ has more than 11 characters and F otherwise: 14 digits give J, 11
			// give F. A null CPFCNPJ throws.
			return new Nfd
			{
				Numeronfd = "0",
				Codseriedocumento = "7",
				Codnaturezaoperacao = GetCodNaturezaOperacao(),
				Codigocidade = "3",
				Inscricaomunicipalemissor = NFSETransmitir.Prestador.IM,
				Dataemissao = DateTime.Now.ToString("dd/MM/yyyy"),
				Razaotomador = NFSETransmitir.Tomador.RazaoSocial,
				Nomefantasiatomador = NFSETransmitir.Tomador.RazaoSocial,
				Enderecotomador = NFSETransmitir.Tomador.Endereco.Logradouro,
				Numeroendereco= NFSETransmitir.Tomador.Endereco.Numero,
				Cidadetomador = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
				Estadotomador = NFSETransmitir.Tomador.Endereco.UF,
				Paistomador = "Brasil",
				Fonetomador = NFSETransmitir.Tomador.Telefone,
				Ceptomador = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
				Bairrotomador = NFSETransmitir.Tomador.Endereco.Bairro,
				Emailtomador = NFSETransmitir.Tomador.Email,
				Tppessoa = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? "J": "F",
				Cpfcnpjtomador = NFSETransmitir.Tomador.CPFCNPJ,
				Inscricaoestadualtomador = NFSETransmitir.Tomador.IE,
				Inscricaomunicipaltomador = NFSETransmitir.Tomador.IM,
				Tbfatura = GetTbfatura(),
				Tbservico = GetTbservico(),
				Observacao = NFSETransmitir.Observacao,
				Tributadonomunicipio = GetTributadonomunicipio()
			};
		}

		private Tbservico GetTbservico()
		{
			// Exactly one service item is built from NFSETransmitir.Servico. Values use
			// parameterless ToString(), so their text follows default formatting, and
			// Impostoretido is capitalized True/False, unlike Tributadonomunicipio.
			return new Tbservico
			{
				Servico = new List<Servico>
				{
					new Servico
					{
						Quantidade = NFSETransmitir.Servico.Quantidade.ToString(),
						Descricao = NFSETransmitir.Servico.Discriminacao,
						Codatividade = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
						Valorunitario = NFSETransmitir.Servico.ValorServico.ToString(),
						Aliquota = NFSETransmitir.Servico.Aliquota.ToString(),
						Impostoretido = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "True" : "False",
						Cofins = NFSETransmitir.Servico.ValorCofins.ToString(),
						Csll = NFSETransmitir.Servico.ValorCsll.ToString(),
						Inss = NFSETransmitir.Servico.ValorInss.ToString(),
						Irrf = NFSETransmitir.Servico.ValorIr.ToString(),
						Pis = NFSETransmitir.Servico.ValorPis.ToString()
					}
				}
			};
		}

		private Tbfatura GetTbfatura()
		{
			// One invoice numbered 1, due today, for the net NFS-e value rather than the gross
			// service value.
			return new Tbfatura
			{
				Fatura = new List<Fatura>
				{
					new Fatura
					{
						Numfatura = "1",
						Vencimentofatura =  DateTime.Now.ToString("dd/MM/yyyy"),
						Valorfatura = NFSETransmitir.Servico.ValorLiquidoNfse.ToString()
					}
				}
			};
		}

        /// <summary>
        /// Any reply whose text contains Erro is treated as a failure, and its return node is
        /// stored under key 1. Otherwise, except for consultations, Xml is replaced by the decoded
        /// return node with &amp;lt; and &amp;gt; turned back into angle brackets. After that, the
        /// signed request is no longer held there.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            if(webMethodReturn.ToString().Contains("Erro"))
				mensagens.Add(1.ToString(), XDocumentUtils.GetNodeValue(webMethodReturn.ToXDocument(), "return".ToXPathElement(false)));

			if (!mensagens.Any() && CurrentOperation != Operation.Consultar)
				Xml = XDocumentUtils.GetNodeValue(webMethodReturn.ToString().DecodeToXml().ToXDocument(), "return".ToXPathElement(false)).Replace("&lt;", "<").Replace("&gt;", ">"); 

			return mensagens;
        }

        protected override IWebService GetWebService()
        {
            // The WSDL depends on CurrentOperation, so the operation must be set before this is
            // called.
            return new SoapWebService(GetWsdl(), Certificado);
        }

        protected override void InitializeParameters()
        {
            // Service and transmit method names are left empty; the cancel name is set even though
            // GetWebMethodParamsCancelar throws.
            ServiceName = "";
			TrasmitirWebServiceMethodName = "";
			CancelarWebServiceMethodName = "CancelarNfse";            
        }

        protected override string GetWsdl()
        {
            // Consultations go to the WSSaida service; every other operation goes to WSEntrada.
            if (CurrentOperation == Operation.Consultar)
                return "http://servicos.cariacica.es.gov.br:8080/tbw/services/WSSaida?wsdl";

            return "http://servicos.cariacica.es.gov.br:8080/tbw/services/WSEntrada?wsdl";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // The receipt code is nested: the return node holds encoded XML, which is decoded and
            // parsed again to read codrecibo, then stored as the protocol for GetNFSERetorno.
            // Replies without codrecibo pass through untouched.
            if (webMethodReturn != null && webMethodReturn.ToString().Contains("codrecibo"))
				NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.GetNodeValue(webMethodReturn.ToXDocument(), "return".ToXPathElement(true)).DecodeToXml().ToXDocument(), "codrecibo".ToXPathElement(true));
	        
			return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // Cancellation is not implemented here; every call throws.
            throw new NotSupportedException();
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // An empty protocol keeps the previously stored one, so a later GetNFSERetorno without
            // NFSETransmitir reports that earlier value.
            if(!String.IsNullOrEmpty(dados.Protocolo))
                numeroProtocolo = dados.Protocolo;

            return new object[] { GetConsultarLoteRpsEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // The test login must be set before GetXmlEnvio, which reads the credentials while
            // building the envelope; in production the caller's credentials are used.
            if (Ambiente == Ambiente.Homologacao)
                SetLoginTransmissao();

            return new object[] { GetXmlEnvio() };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
				// NFSETransmitir decides which protocol is reported: the one GetReturnTrasmitir
				// stored, or otherwise numeroProtocolo.
				return new NFSERetorno
				{
					Mensagens = GetMensagensRetorno(webMethodReturn),
					Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : numeroProtocolo,
					Xml = Xml
				};
            }
            catch (Exception ex)
            {
                // Any failure while reading the reply becomes a single message under key 1 with
                // the exception text; no protocol is set, and Xml is whatever it held then.
                return new NFSERetorno
                {
                    Mensagens = new Dictionary<string, string> { { 1.ToString(), ex.Message } },
                    Xml = Xml
                };
            }
        }        
    }
}
