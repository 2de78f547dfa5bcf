/*
 * Issues, queries and cancels service invoices through a REST API, building signed XML documents
 * and sending them with RestSharp. Transmitting and cancelling first request an OAuth
 * password-grant token through GetToken, then post a signed XML body with that bearer token.
 * Querying is a plain GET by verification code and municipal registration. Transmitir stores its
 * input in the inherited NFSETransmitir property, which the XML builders read.
 * GetProcessamentoNfpse stores the signed XML in the inherited Xml property, which
 * GetRetornoProcessamento returns whether or not the call succeeded. Each outcome becomes an
 * NFSERetorno holding either the verification code as Protocolo or error text in Mensagens.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Description;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Softplan;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Softplan.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Util;
using Mivorio.PequenasEmpresas.Utils;
using RestSharp;
using RestSharp.Deserializers;
using RestSharp.Serialization.Json;
using System.Xml.Linq;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Softplan
{
    internal sealed class NotaSoftplan : NotaEletronicaServico
    {
        private const string CLIENT_ID_MIVORIO = "your-client-id";
        private const string CLIENT_SECRET_MIVORIO = "your-client-secret";

        public NotaSoftplan(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao) : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        /// <summary>
        /// Returns a Token on HTTP 200 and an InvalidToken for any other status, typed as object so
        /// callers branch with an is check. The password is sent as the uppercased result of
        /// CriptografiaMD5. The client credentials go both in the Basic header, as base64 of
        /// id:secret, and as form fields.
        /// </summary>
        private object GetToken(string usuario, string senha)
        {
            SecurityProtocolType securityProtocol;
            // Assigns ServicePointManager.SecurityProtocol, which is process-wide, so this affects
            // every later connection in the process and not only this client.
            System.Enum.TryParse<SecurityProtocolType>("Tls12", out securityProtocol);
            ServicePointManager.SecurityProtocol = securityProtocol;
            var restClient = new RestClient(GetUrl() + "/autenticacao/oauth/token");

            var request = new RestRequest(Method.POST);
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
            request.AddHeader("Authorization", "Basic " + ConvertUtils.StringToBase64String(CLIENT_ID_MIVORIO + ":" + CLIENT_SECRET_MIVORIO));
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", usuario);
            request.AddParameter("password", CriptografiaMD5.Criptografar(senha).ToUpper());
            request.AddParameter("client_id", CLIENT_ID_MIVORIO);
            request.AddParameter("client_secret", CLIENT_SECRET_MIVORIO);

            var response = restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
                return new JsonDeserializer().Deserialize<Token>(response);
            else
                return new JsonDeserializer().Deserialize<InvalidToken>(response);
        }

        /// <summary>
        /// Uses the homologation base address when Ambiente is Homologacao and the production one
        /// otherwise; every endpoint path is appended to this value.
        /// </summary>
        private string GetUrl()
        {
            return Ambiente == Ambiente.Homologacao ? "https://nfps-e-hml.pmf.sc.gov.br/api/v1" : "https://nfps-e.pmf.sc.gov.br/api/v1";
        }

        /// <summary>
        /// Serializes the document twice: the signature is computed over the first serialization
        /// and inserted just before the closing root tag of the second. The result is also kept in
        /// Xml so GetRetornoProcessamento can return it after the call.
        /// </summary>
        private string GetProcessamentoNfpse()
        {
            var processamentoNfpse = GetXmlProcessamentoNfpse();
            var assinatura = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(GetXml(processamentoNfpse)), "", Certificado);
            Xml = GetXml(processamentoNfpse).Replace("</xmlProcessamentoNfpse>", assinatura + "</xmlProcessamentoNfpse>");
            return Xml;
        }

        /// <summary>
        /// In homologation the AEDF code is the municipal registration minus its last character,
        /// e.g. IM "1234567" gives "123456"; in production the supplied code is used unchanged.
        /// </summary>
        private string GetCodigoAedf(string im, string codigoAedf)
        {
            return Ambiente == Ambiente.Homologacao ? im.Remove(im.Length - 1) : codigoAedf;
        }

        /// <summary>
        /// Reads codigoVerificacao from the first xmlNfpse element of the response XML; callers
        /// store it as the note's Protocolo.
        /// </summary>
        private string GetProtocolo(string content)
        {
            var protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(content).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("xmlNfpse", true)).FirstOrDefault(),
                           XDocumentUtils.ToXPathElement("codigoVerificacao", true));
            return protocolo;
        }

        /// <summary>
        /// Looks the note up by verification code to get the number the server holds; if the query
        /// does not return 200, the number already in dados is kept.
        /// </summary>
        private string GetNumeroNota(NFSECancelar dados)
        {
            var response = ConsutarNotaExecute(dados.CodigoVerificacao, dados.Prestador.IM);

            if (response.StatusCode != HttpStatusCode.OK)
                return dados.Numero;

            return new JsonDeserializer().Deserialize<RetornoConsultaNfpse>(response).numero.ToString();
        }

        /// <summary>
        /// Builds the cancellation document from dados, whose Numero Cancelar has already replaced.
        /// It is signed the same way as the processing document but is not stored in Xml.
        /// </summary>
        private string GetCancelamentoNfpse(NFSECancelar dados)
        {
            var cancelamentoNfpse = new xmlCancelamentoNfpse
            {
                codigoVerificacao = dados.CodigoVerificacao,
                motivoCancelamento = dados.MotivoCancelamento,
                nuNotaFiscal = dados.Numero,
                nuAedf = GetCodigoAedf(dados.Prestador.IM, dados.Aedf)
            };

            var assinatura = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(GetXml(cancelamentoNfpse)), "", Certificado);
            return GetXml(cancelamentoNfpse).Replace("</xmlCancelamentoNfpse>", assinatura + "</xmlCancelamentoNfpse>");
        }

        private xmlProcessamentoNfpse GetXmlProcessamentoNfpse()
        {
            // When the tomador's UF is "EX", the municipal registration, municipality code and UF
            // are sent as null, the district as an empty string, and the municipality name is
            // filled. For any other UF this is reversed and the name is null. The emission date
            // uses the yyyy-MM-dd format.
            var processamentoNfpse = new xmlProcessamentoNfpse
            {
                dataEmissao = NFSETransmitir.DataEmissao.ToString("yyyy-MM-dd"),
                identificacao = NFSETransmitir.Numero,
                numeroAEDF = GetCodigoAedf(NFSETransmitir.Prestador.IM, NFSETransmitir.CodigoAutorizacaoEmissaoDocumentosFiscais),

                razaoSocialTomador = NFSETransmitir.Tomador.RazaoSocial,
                identificacaoTomador = NFSETransmitir.Tomador.CPFCNPJ,
                emailTomador = NFSETransmitir.Tomador.Email,
                inscricaoMunicipalTomador = NFSETransmitir.Tomador.Endereco.UF != "EX" ? NFSETransmitir.Tomador.IM : null,
                bairroTomador = NFSETransmitir.Tomador.Endereco.UF != "EX" ? NFSETransmitir.Tomador.Endereco.Bairro : "",
                codigoMunicipioTomador = NFSETransmitir.Tomador.Endereco.UF != "EX" ? NFSETransmitir.Tomador.Endereco.CodigoMunicipio.ToString() : null,
                nomeMunicipioTomador = NFSETransmitir.Tomador.Endereco.UF != "EX" ? null : NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                codigoPostalTomador = NFSETransmitir.Tomador.Endereco.CEP.GetNumber(),
                complementoEnderecoTomador = NFSETransmitir.Tomador.Endereco.Complemento,
                logradouroTomador = NFSETransmitir.Tomador.Endereco.Logradouro,
                paisTomador = NFSETransmitir.Tomador.Endereco.CodigoPais,
                numeroEnderecoTomador = NFSETransmitir.Tomador.Endereco.Numero,
                ufTomador = NFSETransmitir.Tomador.Endereco.UF != "EX" ? NFSETransmitir.Tomador.Endereco.UF : null,
                valorISSQN = NFSETransmitir.Servico.ValorIss,
                valorTotalServicos = NFSETransmitir.Servico.ValorServico,
                dadosAdicionais = NFSETransmitir.Observacao,
                cfps = NFSETransmitir.Servico.CodigoFiscalPrestacaoServico,
                baseCalculo = NFSETransmitir.Servico.BaseCalculo,
                itensServico = GetItensServico()

            };

            return processamentoNfpse;
        }

        /// <summary>
        /// Requires NFSETransmitir to be set first, because the token request reads its user and
        /// password and the XML builders read the rest.
        /// </summary>
        private NFSERetorno ProcessarNota()
        {
            var tokenResponse = GetToken(NFSETransmitir.Usuario, NFSETransmitir.Senha);

            if (tokenResponse is Token)
            {
                var tokenResult = (tokenResponse as Token);

                var restClient = new RestClient(GetUrl() + "/processamento/notas/processa");

                var request = new RestRequest(Method.POST);
                request.AddHeader("Accept", "application/xml");
                request.AddHeader("Content-Type", "text/xml;charset=UTF-8");
                request.AddHeader("Authorization", "Bearer " + tokenResult.AccessToken);
                // Building the body here also fills Xml, which GetRetornoProcessamento reads after
                // the call, so this step must come before it.
                request.AddParameter("text/xml;charset=UTF-8", GetProcessamentoNfpse(), ParameterType.RequestBody);

                var retornoProcessamento = restClient.Execute(request);

                return GetRetornoProcessamento(retornoProcessamento);
            }
            else
            {
                // A failed token request returns at once, without contacting the processing
                // endpoint.
                return GetTokenInvalido(tokenResponse);
            }
        }

        private NFSERetorno ConsultarNota(NFSEConsultar dados)
        {
            var response = ConsutarNotaExecute(dados.Protocolo, dados.Prestador.IM);

            return GetRetornoConsultar(response);
        }

        /// <summary>
        /// A 200 response yields the JSON cdVerificacao field as Protocolo. Any other status gives
        /// a single fixed not-found message under an empty key.
        /// </summary>
        private NFSERetorno GetRetornoConsultar(IRestResponse restResponse)
        {
            var nfseRetorno = new NFSERetorno();

            if (restResponse.StatusCode == HttpStatusCode.OK)
                nfseRetorno.Protocolo = new JsonDeserializer().Deserialize<RetornoConsultaNfpse>(restResponse).cdVerificacao;
            else
                nfseRetorno.Mensagens.Add("", "NFPS-e consultada não foi encontrada!");

            return nfseRetorno;
        }

        /// <summary>
        /// Follows the same token-then-post sequence as ProcessarNota, but sends the cancellation
        /// document with an application/xml content type.
        /// </summary>
        private NFSERetorno CancelarNota(NFSECancelar dados)
        {
            var tokenResponse = GetToken(dados.Usuario, dados.Senha);

            if (tokenResponse is Token)
            {
                var tokenResult = (tokenResponse as Token);

                var restClient = new RestClient(GetUrl() + "/cancelamento/notas/cancela");
                var request = new RestRequest(Method.POST);
                request.AddHeader("Accept", "application/xml");
                request.AddHeader("Content-Type", "application/xml");
                request.AddHeader("Authorization", "Bearer " + tokenResult.AccessToken);
                request.AddParameter("application/xml", GetCancelamentoNfpse(dados), ParameterType.RequestBody);

                var retornoCancelamento = restClient.Execute(request);

                return GetRetornoCancelar(retornoCancelamento);
            }
            else
            {
                return GetTokenInvalido(tokenResponse);
            }
        }

        /// <summary>
        /// On 200 the raw response body becomes Xml and its verification code becomes Protocolo;
        /// otherwise the messages are parsed from the body.
        /// </summary>
        private NFSERetorno GetRetornoCancelar(IRestResponse restResponse)
        {
            var nfseRetorno = new NFSERetorno();

            if (restResponse.StatusCode == HttpStatusCode.OK)
            {
                nfseRetorno.Xml = restResponse.Content;
                nfseRetorno.Protocolo = GetProtocolo(restResponse.Content);
            }
            else
            {
                nfseRetorno.Mensagens = GetMensagens(restResponse.Content);
            }

            return nfseRetorno;
        }

        /// <summary>
        /// Adds ErrorDescription under an empty key when given an InvalidToken; for any other
        /// object the returned result has no message added.
        /// </summary>
        private NFSERetorno GetTokenInvalido(object token)
        {
            var nfseRetorno = new NFSERetorno();

            if (token is InvalidToken)
                nfseRetorno.Mensagens.Add("", (token as InvalidToken).ErrorDescription);

            return nfseRetorno;
        }

        /// <summary>
        /// Both branches return the signed request XML stored by GetProcessamentoNfpse, not the
        /// response body. Success adds the verification code, and failure adds the parsed messages.
        /// </summary>
        private NFSERetorno GetRetornoProcessamento(IRestResponse retornoProcessamento)
        {
            var nfseRetorno = new NFSERetorno();

            if (retornoProcessamento.StatusCode == HttpStatusCode.OK)
            {
                nfseRetorno.Xml = Xml;
                nfseRetorno.Protocolo = GetProtocolo(retornoProcessamento.Content);
            }
            else
            {
                nfseRetorno.Xml = Xml;
                nfseRetorno.Mensagens = GetMensagens(retornoProcessamento.Content);
            }

            return nfseRetorno;
        }

        /// <summary>
        /// Produces one item per entry of Servicos, or a single item built from Servico when
        /// Servicos is null. For example, three entries give a three-element array, a null list
        /// gives one element, and an empty list gives an empty array.
        /// </summary>
        private itemServico[] GetItensServico()
        {
            itemServico[] s = new itemServico[NFSETransmitir.Servicos == null ? 1 : NFSETransmitir.Servicos.Count];
            var i = 0;

            if (NFSETransmitir.Servicos != null)
            {
                foreach (var item in NFSETransmitir.Servicos)
                {
                    s[i] = GetItemServico(item);
                    i++;
                }
            }
            else
                s[i] = GetItemServico(NFSETransmitir.Servico);

            return s;
        }

        /// <summary>
        /// valorTotal is the unit value times the quantity, e.g. 150.00 × 2 gives 300.00. cst is 0
        /// when CodigoTributacaoMunicipio is null or empty; otherwise it is that value's integer
        /// form from GetInteger.
        /// </summary>
        private itemServico GetItemServico(Servico servico)
        {
            return new itemServico
            {
                aliquota = servico.Aliquota,
                baseCalculo = servico.BaseCalculo,
                descricaoServico = servico.Discriminacao,
                quantidade = servico.Quantidade,
                valorTotal = (servico.ValorServico * (decimal)servico.Quantidade),
                valorUnitario = servico.ValorServico,
                idCNAE = servico.CodigoCnae,
                cst = string.IsNullOrEmpty(servico.CodigoTributacaoMunicipio) ? 0 : servico.CodigoTributacaoMunicipio.GetInteger()
            };
        }

        /// <summary>
        /// Returns an empty dictionary unless the body contains the text message. In that case one
        /// entry under an empty key holds the message element from the first xmlNfpse element.
        /// Newlines are removed before the body is parsed.
        /// </summary>
        private Dictionary<string, string> GetMensagens(string content)
        {
            var err = new Dictionary<string, string>();
            if (content.Contains("message"))
                err.Add("",
                        XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(content.Replace("\n", "")).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("xmlNfpse", true)).FirstOrDefault(),
                        XDocumentUtils.ToXPathElement("message", true)));

            return err;
        }

        /// <summary>
        /// Sends no Authorization header and puts the verification code and municipal registration
        /// in the path. Both Consultar and Cancelar's number lookup use it.
        /// </summary>
        private IRestResponse ConsutarNotaExecute(string protocolo, string im)
        {

            var restClient = new RestClient(GetUrl() + "/consultas/notas/codigo/" + protocolo + "/" + im);
            var request = new RestRequest(Method.GET);
            return restClient.Execute(request);
        }

        #region SOBRECARGAS NAO UTILIZADAS
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            return null;
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            return null;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return null;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return null;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return null;
        }

        protected override string GetWsdl()
        {
            return string.Empty;
        }

        protected override void InitializeParameters()
        {
        }
        #endregion

        /// <summary>
        /// Must assign NFSETransmitir before calling ProcessarNota, since every builder downstream
        /// reads that property.
        /// </summary>
        public override NFSERetorno Transmitir(NFSETransmitir dados)
        {
            NFSETransmitir = dados;
            return ProcessarNota();
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            return ConsultarNota(dados);
        }

        /// <summary>
        /// Overwrites Numero on the caller's object with the server's number before the
        /// cancellation document is built from it.
        /// </summary>
        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            dados.Numero = GetNumeroNota(dados);
            return CancelarNota(dados);
        }
    }
}
