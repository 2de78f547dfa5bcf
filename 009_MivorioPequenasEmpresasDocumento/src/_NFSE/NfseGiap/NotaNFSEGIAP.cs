/*
 * Builds the XML requests for issuing and cancelling service invoices (NFS-e) and reads the
 * replies, as one implementation of the abstract service-invoice base class. For issuing,
 * GetWebMethodParamsTransmitir maps the shared NFSETransmitir data into an Nfse object, serialises
 * it into the inherited Xml property, and sends it with the access key and an operation code. For
 * cancelling, the same happens from an NFSECancelar argument. GetNFSERetorno then reads the web
 * method's reply XML and reuses the stored Xml, so the request must be built before the reply is
 * parsed. Both operations call the same web method and differ only in the code passed.
 */
using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using System.Xml;
using System.Security.Cryptography.X509Certificates;


namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap
{
    internal sealed class NotaNfseGiap : NotaEletronicaServico
    {
        public NotaNfseGiap(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao configuracaoNFSe)
            : base(certificado, ambiente, configuracaoNFSe)
        {
        }

        #region private methods

        /// <summary>
        /// Maps the cancellation data into the request body; the RPS number is taken from the Lote
        /// field of the input.
        /// </summary>
        private NfseCancelaNota GetCancelarNota(NFSECancelar dados)
        {
            NfseCancelaNota cancelaNota = new NfseCancelaNota
	            {
	                NumeroNota = dados.Numero,
	                CodigoMotivo = dados.MotivoCancelamento,
	                NumeroRps = dados.Lote,
	                InscricaoMunicipal = dados.Prestador.IM,
	                Operacao = "4" //cancelar nfse
	            };
            return cancelaNota;
        }

        /// <summary>
        /// Monetary values use decimal.ToString() and then swap any '.' for ',', so 1500.50 becomes
        /// "1500,50" whatever the current culture. The rate is scaled by 100, so 0.05 becomes 5.00
        /// and is sent as "5,00". The result is a one-element array because Nfse.Items holds an
        /// array.
        /// </summary>
        private NfseEmissaoNota[] GetEmissaoNota()
        {
            var emissaoNota = new NfseEmissaoNota
	            {

                    IdBloco = NFSETransmitir.Numero,
	                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
	                DescricaoObservacao = NFSETransmitir.Observacao,
	                DataCompetencia = NFSETransmitir.DataCompetencia.ToString("dd/MM/yyyy"),
	                ValorNf = NFSETransmitir.Servico.ValorServico.ToString().Replace(".", ","),
	                DescontosLegais = NFSETransmitir.Servico.DescontoCondicionado.ToString().Replace(".", ","),
	                ValorInss = NFSETransmitir.Servico.ValorInss.ToString().Replace(".", ","),
	                ValorIrrf = NFSETransmitir.Servico.ValorIr.ToString().Replace(".", ","),
	                ValorCsll = NFSETransmitir.Servico.ValorCsll.ToString().Replace(".", ","),
	                ValorPis = NFSETransmitir.Servico.ValorPis.ToString().Replace(".", ","),
	                ValorCofins = NFSETransmitir.Servico.ValorCofins.ToString().Replace(".", ","),
                    NumeroCnaeAtividade = NFSETransmitir.Servico.CodigoCnae.ToString(),
	                CnaeItemLista = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
	                AliquotaSimplesNascional = (NFSETransmitir.Servico.Aliquota*100m).ToString(System.Globalization.CultureInfo.CurrentCulture).Replace(".", ","),
	                NomCidadePrestacao = NFSETransmitir.Prestador.Endereco.DescricaoMunicipio,
	                NomUfPrestacao = NFSETransmitir.Prestador.Endereco.UF,
	                IssPagoTomadorServico = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "S" : "N",
	                DadosTomador = GetEmissaoNotaDadosTomador(),
	                Operacao = "5"
	            };
            
           return new []{emissaoNota};

        }
        
        /// <summary>
        /// StaEstrangeiro is "S" only when the buyer's UF is "EX". Siaf is "N" when the SIAFI code
        /// equals the municipality code, and "S" otherwise.
        /// </summary>
        private NfseEmissaoNotaDadosTomador[] GetEmissaoNotaDadosTomador()
        {
            var tomador = new NfseEmissaoNotaDadosTomador
                {
                    InscMunicipalTomador = NFSETransmitir.Tomador.IM,
                    RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cidade = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
					Uf = NFSETransmitir.Tomador.Endereco.UF,
					Telefone = NFSETransmitir.Tomador.Telefone,
                    Fax = "",
                    Email = NFSETransmitir.Tomador.Email,
                    InscricaoEstadual = NFSETransmitir.Tomador.IE,
                    StaEstrangeiro = NFSETransmitir.Tomador.Endereco.UF == "EX" ? "S" : "N",
                    Siaf = NFSETransmitir.Tomador.Endereco.CodigoSiafi == NFSETransmitir.Tomador.Endereco.CodigoMunicipio ? "N" : "S"
                };

            // An 11-character document is treated as a CPF. Any other length, such as a 14-digit
            // CNPJ, goes to NumCnpj, and the unused field is set to an empty string.
            if (NFSETransmitir.Tomador.CPFCNPJ.Length == 11)
            {
                tomador.NumCpf = NFSETransmitir.Tomador.CPFCNPJ;
                tomador.NumCnpj = "";
            }
            else
            {
                tomador.NumCpf = "";
                tomador.NumCnpj = NFSETransmitir.Tomador.CPFCNPJ;
            }

            return new [] { tomador };
        }

        /// <summary>
        /// Wraps the server's answer text as a single message under an empty-string key. The answer
        /// may be null when the reply has no Header or no Answer attribute.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(string retorno)
        {
	        var erro = new Dictionary<string, string>
		        {
		            {"", retorno}
		        };
            return erro;

        }

        private Nfse GetNfse()
        {
           return new Nfse { Items = GetEmissaoNota() };
        }

        private Nfse GetNfseCancelar(NFSECancelar dados)
        {
            return new Nfse { NotaCancelar = GetCancelarNota(dados) };
        }

        /// <summary>
        /// Stores the serialised request in the inherited Xml property as well as returning it.
        /// GetNFSERetorno and GetXmlRetornoTransmitir later read that stored value.
        /// </summary>
        private object GetXmlEnviarRpsEnvio()
        {
            Xml = GetXml(GetNfse());
                
            return Xml;
        }

        private object GetXmlCancelarRps(NFSECancelar dados) 
        {
            Xml = GetXml(GetNfseCancelar(dados));
            return Xml;
        }

        /// <summary>
        /// Rebuilds the sent request and appends an NfseEmissaoNotaRetorno element to the first
        /// Nfse element. The element holds the returned invoice number, the lot number, the
        /// emission date as dd/MM/yyyy, and the verification code. The stored Xml must contain an
        /// Nfse element.
        /// </summary>
        private string GetXmlRetornoTransmitir(string numeroNfse, string numeroVerificacao)
        {
            XmlDocument documentoXml = new XmlDocument();
            documentoXml.LoadXml(Xml);

            XmlNode notaFiscalXml = documentoXml.GetElementsByTagName("Nfse").Item(0);

            XmlNode retornoTransmissaoXml = documentoXml.CreateNode(XmlNodeType.Element, "NfseEmissaoNotaRetorno", "");

            var stringBuilder = new System.Text.StringBuilder();
            stringBuilder.Append("<NumeroNfse>" + numeroNfse + "</NumeroNfse>");
            stringBuilder.Append("<NumeroLote>" + NFSETransmitir.Numero + "</NumeroLote>");
            stringBuilder.Append("<DataEmissaoRPS>" + NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy") + "</DataEmissaoRPS>");
            stringBuilder.Append("<CodigoVerificacao>" + numeroVerificacao + "</CodigoVerificacao>");
            // The values are joined into markup as plain strings and assigned through InnerXml, so
            // they are parsed as XML rather than escaped.
            retornoTransmissaoXml.InnerXml = stringBuilder.ToString();

            notaFiscalXml.AppendChild(retornoTransmissaoXml);

            return documentoXml.OuterXml;
        }
        #endregion



        #region implementation abstract methods

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            XmlDocument documentoXml = new XmlDocument();
            documentoXml.LoadXml(webMethodReturn.ToString());

            // The server's status text is read from the Answer attribute of the first Header
            // element. It stays null if either is absent.
            XmlNode headerXml = documentoXml.DocumentElement.GetElementsByTagName("Header").Count > 0 ? documentoXml.DocumentElement.GetElementsByTagName("Header").Item(0) : null;
            string anwser = ((XmlElement)headerXml)?.GetAttributeNode("Answer")?.Value;
            
            // For issuing, success is judged by the presence of NumeroNfse or NumeroVerificacao,
            // not by the Answer text.
            if (CurrentOperation == Operation.Transmitir)
			{
                string numeroNfse = documentoXml.GetElementsByTagName("NumeroNfse").Count > 0 ? documentoXml.GetElementsByTagName("NumeroNfse").Item(0).InnerXml : string.Empty;
                string numeroVerificacao = documentoXml.GetElementsByTagName("NumeroVerificacao").Count > 0 ? documentoXml.GetElementsByTagName("NumeroVerificacao").Item(0).InnerXml : string.Empty;
                // The reply is treated as an error only when both values are missing or empty. If
                // either one is present, the returned XML is the request extended with the result.
                if (string.IsNullOrEmpty(numeroNfse) && string.IsNullOrEmpty(numeroVerificacao))
                {
                    return new NFSERetorno
                        {
                            Mensagens = GetMensagensRetorno(anwser),
                            Protocolo = "",
                            Xml = Xml
                        };
                }
                return new NFSERetorno
				{
					Protocolo = "",
                    Xml = GetXmlRetornoTransmitir(numeroNfse, numeroVerificacao)
				};
			}


            // For other operations, success means the answer contains "SUCESSO" in any letter
            // case. A null answer falls through to the error branch, with a null message.
            if (anwser != null && anwser.ToUpper().Contains("SUCESSO"))
            {
                return new NFSERetorno { Xml = Xml };
            }
            return new NFSERetorno
            {
                Mensagens = GetMensagensRetorno(anwser),
                Xml = Xml
            };
        }

        /// <summary>
        /// Passes the raw web method reply unchanged to GetNFSERetorno, which parses it as an XML
        /// string.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return webMethodReturn;
        }

        /// <summary>
        /// The order of the parameters (access key, request XML, operation code) is the order the
        /// shared method expects. Code "4" selects cancellation.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            string chave = ConfiguracaoNFSe.ChaveAcesso;
            object envio = GetXmlCancelarRps(dados);
            string servico = "4";

            return new object [] { chave, envio, servico };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return null;
        }

        /// <summary>
        /// Same three-parameter layout as cancellation, with code "5" and the issue XML built from
        /// NFSETransmitir.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            string chave = ConfiguracaoNFSe.ChaveAcesso;
            object envio = GetXmlEnviarRpsEnvio();
            string servico = "5"; // envio

            return new object[] { chave, envio, servico };
        }

        /// <summary>
        /// Only the production environment has an endpoint. Any other environment gets an empty
        /// string.
        /// </summary>
        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao
                ? "http://ws.giap.com.br/WSNFSECampina/wsintegration?wsdl"
                : "";
        }

        /// <summary>
        /// Issuing and cancelling both call the same "run" method. The operation code in the
        /// parameters is what tells them apart.
        /// </summary>
        protected override void InitializeParameters()
        {
            ServiceName = "wsintegration";
            TrasmitirWebServiceMethodName = "run";
            CancelarWebServiceMethodName = "run";
        }
        #endregion

    }
}
