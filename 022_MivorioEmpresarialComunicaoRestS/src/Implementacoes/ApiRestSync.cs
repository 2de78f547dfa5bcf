/*
 * The synchronous counterpart of the async wrapper, it holds a RestSharp client built from a base
 * URL or from a ConfiguracaoRestClient, rebuilds that client when the base URL changes, and runs
 * requests with Execute. The generic ExecutarRequisicao turns a timed-out or failed transport
 * status into an exception and otherwise deserializes the body with Newtonsoft.Json.
 */
using System;
using Newtonsoft.Json;
using RestSharp;
using Mivorio.Empresarial.ComunicaoRestSharp.Configuracao;
using Mivorio.Empresarial.ComunicaoRestSharp.Interfaces;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes
{
    public class ApiRestSync : IApiRestSync
    {
        /// <summary>
        /// Null when built from a bare URL; AtualizarUrlBase then creates a plain client with no
        /// timeout, certificates or headers.
        /// </summary>
        private ConfiguracaoRestClient _configuracao;
        private RestClient _restClient;
        public ApiRestSync(string urlBase)
        {
            if (string.IsNullOrWhiteSpace(urlBase))
                throw new ArgumentException("URL base não pode ser nula ou vazia", nameof(urlBase));

            _restClient = new RestClient(urlBase);
        }

        public ApiRestSync(ConfiguracaoRestClient configuracao)
        {
            if (configuracao == null)
                throw new ArgumentNullException(nameof(configuracao));

            _configuracao = configuracao;
            _restClient = CriarRestClient(configuracao);
        }

        public void AtualizarUrlBase(string novaUrlBase)
        {
            if (string.IsNullOrWhiteSpace(novaUrlBase))
                throw new ArgumentException("Nova URL base não pode ser nula ou vazia", nameof(novaUrlBase));
            
            if (_configuracao != null)
            {
                _configuracao.UrlBase = novaUrlBase;
                // Writes the new URL into the caller's configuration object, then rebuilds the
                // client so every setting applies to the new address.
                _restClient = CriarRestClient(_configuracao);
            }
            else
            {
                _restClient = new RestClient(novaUrlBase);
            }
        }

        public string ObterUrlBaseAtual()
        {
            return _restClient.BaseUrl?.ToString() ?? string.Empty;
        }

        public IRestResponse ExecutarRequisicao(RestRequest requisicao)
        {
            if (requisicao == null)
                throw new ArgumentNullException(nameof(requisicao));

            // Returns the raw response without checking ResponseStatus, so callers of this
            // overload must inspect it themselves.
            return _restClient.Execute(requisicao);
        }

        public T ExecutarRequisicao<T>(RestRequest requisicao)
        {
            var resposta = ExecutarRequisicao(requisicao);
            
            // Timeout is tested before the general error case, so that status gets its own
            // TimeoutException.
            if (resposta.ResponseStatus == ResponseStatus.TimedOut)
            {
                throw new TimeoutException("A requisição excedeu o tempo limite. Verifique a conexão com a internet.");
            }

            if (resposta.ResponseStatus == ResponseStatus.Error)
            {
                // The RestSharp exception is kept as InnerException; statuses other than TimedOut
                // and Error fall through.
                throw new InvalidOperationException("Falha na comunicação com o servidor remoto.", resposta.ErrorException);
            }

            // Verifica se há conteúdo
            if (string.IsNullOrEmpty(resposta.Content))
            {
                // HTTP status codes are not checked: a completed 404 with a JSON body is still
                // deserialized, while an empty body returns default(T).
                return default(T);
            }
            
            return JsonConvert.DeserializeObject<T>(resposta.Content);
        }

        private void ConfigurarHeaders(ConfiguracaoRestClient configuracao)
        {
            ConfigurarHeaders(_restClient, configuracao);
        }

        private void ConfigurarHeaders(RestClient client, ConfiguracaoRestClient configuracao)
        {
            // Certificados digitais
            if (configuracao.CertificadosDigitais?.Count > 0)
            {
                // Assigned only when at least one certificate exists; a null list is skipped.
                client.ClientCertificates = configuracao.CertificadosDigitais;
            }

            // Token Bearer
            if (!string.IsNullOrWhiteSpace(configuracao.TokenBearer))
            {
                client.AddDefaultHeader("Authorization", $"Bearer {configuracao.TokenBearer}");
            }

            // User Agent
            if (!string.IsNullOrWhiteSpace(configuracao.UserAgent))
            {
                client.AddDefaultHeader("User-Agent", configuracao.UserAgent);
            }

            // Content Type
            if (!string.IsNullOrWhiteSpace(configuracao.ContentType))
            {
                client.AddDefaultHeader("Content-Type", configuracao.ContentType);
            }

            // Headers personalizados
            foreach (var header in configuracao.HeadersPersonalizados)
            {
                // HeadersPersonalizados must not be null; its entries follow the fixed headers.
                client.AddDefaultHeader(header.Key, header.Value);
            }
        }

        private RestClient CriarRestClient(ConfiguracaoRestClient configuracao)
        {
            var client = new RestClient(configuracao.UrlBase);
            
            // Timeout
            if (configuracao.Timeout.HasValue)
            {
                // A 45-second TimeSpan becomes 45000 ms, and the int cast truncates fractional
                // milliseconds.
                client.Timeout = (int)configuracao.Timeout.Value.TotalMilliseconds;
            }

            // Headers e configurações
            ConfigurarHeaders(client, configuracao);

            return client;
        }
    }
}
