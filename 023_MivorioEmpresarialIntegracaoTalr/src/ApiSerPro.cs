/*
 * Wraps a remote sales-control API: each public operation builds a JSON envelope holding a service
 * path and payload, signs it as a Base64 CMS structure, and POSTs it with a bearer token to the
 * environment's API root. The constructor fixes the host and token scheme from its flag, and also
 * sets the process-wide TLS protocol. RealizarRequisicaoRest is the single path every operation
 * takes: build body, log, fetch a fresh token, sign, send, log, then deserialize the reply or turn
 * the error body into an exception.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Org.BouncyCastle.Security;
using nMivorio.Utils;
using Org.BouncyCastle.Asn1;
using Org.BouncyCastle.Asn1.Cms;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Cms;
using Org.BouncyCastle.X509.Store;
using Org.BouncyCastle.X509;
using Mivorio.Empresarial.IntegracaoTalroLix.Enumeradores;
using Mivorio.Empresarial.IntegracaoTalroLix.Excecoes;
using Mivorio.Empresarial.IntegracaoTalroLix.Parametros;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using RestSharp;
using Org.BouncyCastle.Asn1.Ess;
using Org.BouncyCastle.Asn1.Esf;

namespace Mivorio.Empresarial.IntegracaoTalroLix
{
    public class ApiSerPro
    {
        /// <summary>
        /// Supplies the consumer key and secret for the token request and the working environment
        /// that picks the API path.
        /// </summary>
        private Entidades.Empresa _empresa { get; set; }
        /// <summary>
        /// Certificate whose BouncyCastle form is embedded in every signed body.
        /// </summary>
        private X509Certificate2 _certificado;
        /// <summary>
        /// Kept after construction because the token request reads it to choose between Basic and
        /// Bearer.
        /// </summary>
        private bool _utilizaApiSerpro;
        private string _urlBase = "";   //define qual base será usada, gateway ou api-talrolix

        /// <summary>
        /// The two gateway hosts the constructor flag chooses between; a run may point them at
        /// another host.
        /// </summary>
        public static string UrlGateway { get; set; } = "https://gateway.apiserpro.serpro.gov.br";
        public static string UrlApiGateway { get; set; } = "https://apigateway.serpro.gov.br";

        /// <summary>
        /// With utilizaSerpro true the client talks to UrlGateway and authenticates the token call
        /// with Basic; with false it uses UrlApiGateway and Bearer. The static URLs are read here
        /// only, so changing them affects instances created afterwards.
        /// </summary>
        public ApiSerPro(Entidades.Empresa empresa, X509Certificate2 certificado, bool utilizaSerpro)
        {
            _empresa = empresa;
            ConfigurarTLS();
            _certificado = certificado;
            _utilizaApiSerpro = utilizaSerpro;
            _urlBase = utilizaSerpro ? UrlGateway : UrlApiGateway;
        }

        /// <summary>
        /// Returns the Base64 text that RealizarRequisicaoRest sends as the raw request body in
        /// place of the JSON.
        /// </summary>
        private string AssinarMensagem(string mensagem)
        {            
            //converte o certificado para o formato do BouncyCastle
            var certificado = DotNetUtilities.FromX509Certificate(_certificado);

            //cria uma coleção para armazenar o certificado
            var certStore = X509StoreFactory.Create("CERTIFICATE/COLLECTION", new X509CollectionStoreParameters(new List<Org.BouncyCastle.X509.X509Certificate> { certificado }));

            var certificateHashIcpBrasil = "0F6FA2C6281981716C95C79899039844523B1C61C2C962289CDAC7811FEEE29E";
            var algoritimoHash = "2.16.840.1.101.3.4.2.3";
            var bytes = Encoding.ASCII.GetBytes(certificateHashIcpBrasil);

            var policyOid = new DerObjectIdentifier("2.16.76.1.7.1.6.2.2");
            var parameters = new OtherHashAlgAndValue(new AlgorithmIdentifier(algoritimoHash), new DerOctetString(bytes));
            var uriICPBRQualifier = new DerIA5String("http://politicas.icpbrasil.gov.br/PA_AD_RB_v2_2.der");

            var signerIcpBrasilSpec = new SigPolicyQualifierInfo(new DerObjectIdentifier("1.2.840.113549.1.9.16.5.1"), uriICPBRQualifier);

            var policies = new List<SigPolicyQualifierInfo>();
            policies.Add(signerIcpBrasilSpec);

            //indica que o padrão de assinatura é na forma CADES implícito (que contém a mensagem)
            var cmsGenerator = new CmsSignedDataGenerator();
            var signedAttributes = new Asn1EncodableVector
            {
                new Org.BouncyCastle.Asn1.Cms.Attribute(CmsAttributes.ContentType, new DerSet(new DerObjectIdentifier("1.2.840.113549.1.7.1"))),
                new Org.BouncyCastle.Asn1.Cms.Attribute(CmsAttributes.SigningTime, new DerSet(new DerUtcTime(DateTime.Now))),
                new Org.BouncyCastle.Asn1.Cms.Attribute(CmsAttributes.MessageDigest, new DerSet(new DerOctetString(new SHA256Managed().ComputeHash(Encoding.UTF8.GetBytes(mensagem)))))
            };

            SignaturePolicyId signaturePolicyId = new SignaturePolicyId(policyOid, parameters, policies);
            signedAttributes.Add(new Org.BouncyCastle.Asn1.Cms.Attribute(new DerObjectIdentifier("1.2.840.113549.1.9.16.2.15"), new DerSet(signaturePolicyId)));
            // The certificate hash here is the SHA-256 digest of the encoded certificate.
            signedAttributes.Add(new Org.BouncyCastle.Asn1.Cms.Attribute(new DerObjectIdentifier("1.2.840.113549.1.9.16.2.47"), new DerSet(new EssCertIDv2(new SHA256Managed().ComputeHash(certificado.GetEncoded())))));
            // Puts the company certificate into the CMS structure so the receiver gets it with the
            // message.
            cmsGenerator.AddCertificates(certStore);
            // Passing true encapsulates the UTF-8 message bytes in the output, so the JSON travels
            // inside the signed structure.
            var signedCms = cmsGenerator.Generate(new CmsProcessableByteArray(Encoding.UTF8.GetBytes(mensagem)), true);
            return System.Convert.ToBase64String(signedCms.GetEncoded());
        }

        /// <summary>
        /// A new client-credentials token is requested for every API call, since
        /// RealizarRequisicaoRest calls this each time and nothing is cached. The credential is
        /// Base64 of "key:secret".
        /// </summary>
        private TokenTemporario BuscarTokenTemporario()
        {
            var clientToken = new RestClient(_urlBase + "/token/");
            var request = new RestRequest(Method.POST);

            request.AddParameter("grant_type", "client_credentials");
            var authorization = (_utilizaApiSerpro ? "Basic" : "Bearer") + " " + Convert.ToBase64String(Encoding.UTF8.GetBytes(_empresa.ConsumerKey + ":" + _empresa.ConsumerSecret));
            request.AddHeader("Authorization", authorization);
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");

            var responseToken = clientToken.Execute(request);

            // Any non-200 reply is assumed to carry a JSON error body; it is parsed as ErroToken
            // and wrapped in the token exception.
            if (responseToken.StatusCode == HttpStatusCode.OK)
                return JsonConvert.DeserializeObject<TokenTemporario>(responseToken.Content);
            else
                throw new IntegracaoTalroLixTokenException(JsonConvert.DeserializeObject<ErroToken>(responseToken.Content));
        }
        /// <summary>
        /// Looks the path up in RetornarUrlsServicos, so it only works for services that table
        /// lists; Cancelamento, DevolucaoIntegral and Entrega are absent and would throw
        /// KeyNotFoundException, which is why their callers supply an explicit path and reach the
        /// overload below.
        /// </summary>
        private ParametrosRequisicao CriarMensagem<T>(T dados, ServicosApi servico)
        {
            var urlServico = RetornarUrlsServicos()[servico];
            return new ParametrosRequisicao { Servico = urlServico, Dados = dados };
        }
        private ParametrosRequisicao CriarMensagem<T>(T dados, string urlServico)
        {
            return new ParametrosRequisicao { Servico = urlServico, Dados = dados };
        }
        /// <summary>
        /// Assigning SecurityProtocol changes it for the whole process and replaces any protocols
        /// set before, not only for this class.
        /// </summary>
        private void ConfigurarTLS()
        {
            Enum.TryParse("Tls12", out SecurityProtocolType securityprotocol);
            ServicePointManager.SecurityProtocol = securityprotocol;
        }

        /// <summary>
        /// Every request goes to the same API root; the target operation is named only by the
        /// Servico path inside the signed envelope. Logging uses codigoLancamento and servico, so
        /// both the generated body and the raw reply are recorded before any error is raised.
        /// </summary>
        private TRetorno RealizarRequisicaoRest<TParametro, TRetorno>(TParametro dados, ServicosApi servico, int codigoLancamento, string urlServico = null)
        {
            var client = new RestClient(RetornarURL() ?? "");
            var request = new RestRequest(Method.POST);
            var corpoRequisicao = this.RetornarCorpoRequisicao(dados, servico, urlServico);

            LogServico.InserirLog("CorpoRequisicaoGerado:[" + corpoRequisicao + "]", codigoLancamento, servico); 

            request.AddHeader("Content-type", "application/json");
            // Token is fetched before signing, so a token failure throws before the body is signed
            // or sent.
            request.AddHeader("Authorization", "Bearer " + this.BuscarTokenTemporario().Token);
            request.AddParameter("application/json", this.AssinarMensagem(corpoRequisicao), ParameterType.RequestBody);
            client.Timeout = 60000;	// 1 minuto

            var response = client.Execute(request);

            LogServico.InserirLog("RetornoApi:[" + response.Content + "]", codigoLancamento, servico);

            // Error replies fall into two cases: a body containing a saldoProduto element becomes
            // a plain Exception carrying the permitted quantity; anything else is parsed as
            // ErroRequisicao.
            if (response.StatusCode == HttpStatusCode.OK)
                return JsonConvert.DeserializeObject<TRetorno>(response.Content);
            else if (response.Content.Contains("<saldoProduto>"))
            {
                // Fourteen is the length of "<saldoProduto>", so inicio points at the first
                // character of the value.
                int inicio = response.Content.IndexOf("<saldoProduto>") + 14;
                // Takes the text up to the character before the next '/'. For
                // "<saldoProduto>5</saldoProduto>" starting at 0: inicio is 14, '/' is at 16,
                // length 16-14-1 = 1, giving "5".
                string quantidade = response.Content.Substring(inicio, response.Content.IndexOf('/', inicio) - inicio - 1);
                throw new Exception("A quantidade total do(s) produto(s) é superior a quantidade permitida. Quantidade permitida " + quantidade);
            }
            else
                throw new IntegracaoTalroLixException(JsonConvert.DeserializeObject<ErroRequisicao>(response.Content));
        }

        private string RetornarCorpoRequisicao<TParametro>(TParametro dados, ServicosApi servico, string urlServico)
        {
            // A null urlServico means the path comes from the service table; a given urlServico is
            // used as is, so servico then matters only for logging.
            return JsonConvert.SerializeObject(urlServico == null ? this.CriarMensagem(dados, servico) : this.CriarMensagem(dados, urlServico));
        }

        private string RetornarURL()
        {
            // Homologacao selects the test path; every other environment value selects the
            // production path.
            return _empresa.AmbienteTrabalho == AmbienteTrabalho.Homologacao ? _urlBase + "/talrolix-hom/api" : _urlBase + "/api-talrolix/api";
        }
        /// <summary>
        /// These builders produce paths with the identifiers in the query string; they are passed
        /// as urlServico and end up in the envelope's Servico field, not in the HTTP URL.
        /// </summary>
        private string RetornarURLCancelarVenda(string identificacaoVenda)
        {
            return $"/venda/cancelamento?idVenda={identificacaoVenda}&amp";
        }
        private string RetornarURLDevolucaoIntegralVenda(ParametrosVendaDevolucaoEntrega vendaDevolver)
        {
            return $"/venda/devolucaoTotal?idVenda={vendaDevolver.IdentificacaoVenda}&notaFiscalEntrada={vendaDevolver.ChaveNFe}&amp";
        }

        private string RetornarURLEntregarVenda(ParametrosVendaDevolucaoEntrega vendaEntregar)
        {
            return $"/venda/entrega?idVenda={vendaEntregar.IdentificacaoVenda}&notaFiscalSaida={vendaEntregar.ChaveNFe}&amp";
        }

        /// <summary>
        /// Rebuilt on every call, so the dollar quotation path always carries the current local
        /// date in yyyy-MM-dd form.
        /// </summary>
        private Dictionary<ServicosApi, string> RetornarUrlsServicos()
        {
            return new Dictionary<ServicosApi, string>
            {
                { ServicosApi.CotacaoDolar, $"/cotacaoDolar?dataCotacao={DateTime.Now:yyyy-MM-dd}" },
                { ServicosApi.CotaViajante, "/viajante/cota" },
                { ServicosApi.Venda, "/venda" },
                { ServicosApi.DevolucaoParcial, "/venda/devolucaoParcial" }
            };
        }

        public decimal BuscarCotacaoDolar()
        {
            // Sends an empty parameter object, since the date already travels in the path, and
            // returns only the official value.
            return this.RealizarRequisicaoRest<ParametrosRequisicaoCotacao, DolarCotacao>(new ParametrosRequisicaoCotacao(), ServicosApi.CotacaoDolar, 0).ValorOficial;
        }

        public CotaViajante BuscarCotaViajante<T>(T viajante)
        {
            // T is checked at run time; any type other than the two traveller parameter classes
            // throws before a token is fetched or anything is sent.
            if (viajante is ParametrosCotaViajanteNacional || viajante is ParametrosCotaViajanteInternacional) //Caso seja nenhum dos dois, significa que foi feita uma tentaiva de utilizar o métodos errados para adicionar o viajante
                return this.RealizarRequisicaoRest<T, CotaViajante>(viajante, ServicosApi.CotaViajante, 0);
            else
                throw new Exception("Tentativa inválida de acessar os métodos de consulta de cota de viajante!");
        }

        public VendaCancelada CancelarVenda(string identificacaoVenda)
        {
            // A null identifier returns null without any request; CancelaVenda's save step treats
            // that null as nothing to record.
            return identificacaoVenda is null ? null : this.RealizarRequisicaoRest<VendaCancelada, VendaCancelada>(null, ServicosApi.Cancelamento, 0, this.RetornarURLCancelarVenda(identificacaoVenda));
        }

        public VendaDevolvidaIntegralmente DevolverVendaIntegralmente(ParametrosVendaDevolucaoEntrega vendaDevolver)
        {
            // Dados is null because the sale id and invoice key travel in the path built from
            // vendaDevolver.
            return this.RealizarRequisicaoRest<ParametrosVendaDevolucaoEntrega, VendaDevolvidaIntegralmente>(null, ServicosApi.DevolucaoIntegral, 0, this.RetornarURLDevolucaoIntegralVenda(vendaDevolver));
        }

        public VendaDevolvidaParcialmente DevolverVendaParcialmente(ParametrosDevolucaoParcial dados)
        {
            // The only operation here that takes its path from the service table and sends a real
            // payload, apart from the sale itself.
            return this.RealizarRequisicaoRest<ParametrosDevolucaoParcial, VendaDevolvidaParcialmente>(dados, ServicosApi.DevolucaoParcial, 0);
        }

        public VendaEntregue EntregarVenda(ParametrosVendaDevolucaoEntrega vendaEntregar)
        {
            return this.RealizarRequisicaoRest<ParametrosVendaDevolucaoEntrega, VendaEntregue>(null, ServicosApi.Entrega, 0, this.RetornarURLEntregarVenda(vendaEntregar));
        }
        /// <summary>
        /// The only public operation that forwards a real launch code, so its log lines can be
        /// traced to the sale; the others log under zero.
        /// </summary>
        public VendaProcessada ProcessarVenda(ParametrosVenda venda, int codigoLancamento)
        {
            return this.RealizarRequisicaoRest<ParametrosVenda, VendaProcessada>(venda, ServicosApi.Venda, codigoLancamento);
        } 
    }
}
