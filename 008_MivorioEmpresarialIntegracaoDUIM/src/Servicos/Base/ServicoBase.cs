/*
 * Wraps a RestSharp client for the DUIMP portal and logs in while each instance is built, either
 * with a client certificate or with a client id and secret. Each constructor copies the static
 * base address, creates the client and then authenticates, keeping the tokens from that login for
 * the life of the instance. Subclasses build requests through ConfigurarRequisicao, which calls
 * the virtual header and parameter hooks. They send them through ExecutarRequisicao, which turns
 * every status other than 200 into an exception.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using Mivorio.Empresarial.IntegracaoDUIMP.Models;
using RestSharp;

namespace Mivorio.Empresarial.IntegracaoDUIMP.Servicos.Base
{
    public class ServicoBase
    {
        /// <summary>
        /// Copy of UrlBase taken in the constructor, so changing UrlBase later affects only
        /// instances created afterwards.
        /// </summary>
        private readonly string _urlBase;

        protected readonly RestClient _api;
        protected readonly Tokens _tokensAcesso;

        /// <summary>
        /// Base address of the portal; a run may point it at another host.
        /// </summary>
        public static string UrlBase { get; set; } = DuimpInfos._urlBase;

        //Certificado Digital
        public ServicoBase(X509Certificate2 certificado)
        {
            _urlBase = UrlBase;
            _api = new RestClient(_urlBase);
            // Must follow the client creation, since Autenticar uses _api; a failed login throws
            // out of the constructor, so no instance exists without tokens.
            _tokensAcesso = this.Autenticar(certificado);
        }

        //Client-Id/Client-Secret
        public ServicoBase(string clientId, string clientSecret)
        {
            _urlBase = UrlBase;
            _api = new RestClient(_urlBase);
            _tokensAcesso = this.Autenticar(clientId, clientSecret);
        }

        private Tokens Autenticar(X509Certificate2 certificado)
        {
            // Set on the client rather than the request, so the certificate goes with every later
            // call of this instance.
            _api.ClientCertificates = new X509CertificateCollection { certificado };
            _api.AddDefaultHeader("Role-Type", "IMPEXP");

            // Sent unauthenticated and without parameters, so neither hook runs; the derived
            // ConfiguraHeaders would read _tokensAcesso, which is still null here.
            var resposta = ExecutarRequisicao(ConfigurarRequisicao(Method.POST, "portal/api/autenticar"));

            if (resposta.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception("Não foi possível realizar o login no portal DUIMP!");
            }

            // The portal sends the tokens in the Set-Token and X-CSRF-Token headers.
            return TokensDaResposta(resposta);
        }
        
        private Tokens Autenticar(string clientId, string clientSecret)
        {
            // Default headers go with every later request of this client, so the credentials keep
            // being sent after login too.
            _api.AddDefaultHeader("Client-Id", clientId);
            _api.AddDefaultHeader("Client-Secret", clientSecret);
            _api.AddDefaultHeader("Role-Type", "IMPEXP");

            var resposta = ExecutarRequisicao(ConfigurarRequisicao(Method.POST, "portal/api/autenticar/chave-acesso"));

            if (resposta.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception("Não foi possível realizar o login no portal DUIMP!");
            }

            // As with the certificate, the tokens come in the Set-Token and X-CSRF-Token headers.
            return TokensDaResposta(resposta);
        }

        private static Tokens TokensDaResposta(IRestResponse resposta)
        {
            return new Tokens
            {
                AuthorizationToken = resposta.Headers.First(h => string.Equals(h.Name, "Set-Token", StringComparison.OrdinalIgnoreCase)).Value.ToString(),
                XCSRFToken = resposta.Headers.First(h => string.Equals(h.Name, "X-CSRF-Token", StringComparison.OrdinalIgnoreCase)).Value.ToString()
            };
        }

        protected RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, Dictionary<string, dynamic> parametros = null, bool autenticado = false)
        {
            var requisicao = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };

            if (autenticado)
            {
                ConfiguraHeaders(requisicao);
            }

            if (parametros != null)
            {
                ConfiguraParametrosRequisicao(requisicao, parametros);
            }

            return requisicao;
        }

        /// <summary>
        /// Only a 200 status comes back to the caller. Status 0 means no HTTP response arrived; 500
        /// and 401 get fixed messages; any other code, 201 and 204 included, throws with the
        /// response body as the message.
        /// </summary>
        protected IRestResponse ExecutarRequisicao(RestRequest requisicao)
        {
            var resposta = _api.Execute(requisicao);

            if (resposta.StatusCode == 0)
            {
                throw new Exception("Não foi possível realizar a conexão com a Api.");
            }

            if (resposta.StatusCode == HttpStatusCode.InternalServerError)
            {
                throw new Exception($"Erro interno do servidor: " + resposta.Server);
            }

            if (resposta.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new Exception("Falha na autorização com a Api.");
            }

            if (resposta.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception(resposta.Content);
            }

            return resposta;
        }

        protected virtual void ConfiguraHeaders(RestRequest requisicao) { }
        protected virtual void ConfiguraParametrosRequisicao(RestRequest requisicao, Dictionary<string, dynamic> parametros) { }
    }
}
