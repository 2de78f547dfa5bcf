/*
 * Wraps a RestSharp client for asynchronous calls, built either from a bare base URL or from a
 * ConfiguracaoRestClient whose timeout, certificates and default headers are set on the client
 * when it is created. CriarRestClient and ConfigurarHeaders build a fresh client, and
 * AtualizarUrlBase rebuilds it so the same settings carry over to the new URL.
 * ExecutarRequisicaoAsync turns RestSharp's callback into a Task that ends with the response, the
 * transport exception or a cancellation. Its generic overload deserializes the body with
 * Newtonsoft.Json.
 */
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using Newtonsoft.Json;
using RestSharp;
using Mivorio.Empresarial.ComunicaoRestSharp.Configuracao;
using Mivorio.Empresarial.ComunicaoRestSharp.Interfaces;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes
{
    public class ApiRestAsync : IApiRestAsync
    {
        /// <summary>
        /// Null when built from a bare URL; in that case ObterBearerToken returns "" and
        /// AtualizarUrlBase creates a client with no headers.
        /// </summary>
        private ConfiguracaoRestClient _configuracao;
        private RestClient _restClient;

        public ApiRestAsync(string urlBase)
        {
            if (string.IsNullOrWhiteSpace(urlBase))
                throw new ArgumentException("URL base não pode ser nula ou vazia", nameof(urlBase));
            
            _restClient = new RestClient(urlBase);
        }

        public ApiRestAsync(ConfiguracaoRestClient configuracao)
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
                // The configuration is the caller's own instance, so its UrlBase changes too;
                // rebuilding reapplies the timeout, certificates and headers to the new address.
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
        
        public string ObterBearerToken()
        {
            return _configuracao?.TokenBearer ?? "";
        }

        public async Task<IRestResponse> ExecutarRequisicaoAsync(RestRequest requisicao, CancellationToken tokenCancelamento = default)
        {
            if (requisicao == null)
                throw new ArgumentNullException(nameof(requisicao));

            // Links the callback and the cancellation registration; both use TrySet, so whichever
            // runs first decides the outcome and the later call does nothing.
            var tcs = new TaskCompletionSource<IRestResponse>();

            // A response carrying ErrorException faults the task; otherwise the response is
            // returned as is, whatever its status code.
            var handle = _restClient.ExecuteAsync(requisicao, (DadosSaida, asyncHandle) =>
            {
                // Se o token foi cancelado, marca a tarefa como cancelada.
                // Caso contrário, processa a resposta normalmente.
                if (tokenCancelamento.IsCancellationRequested)
                    tcs.TrySetCanceled();
                else if (DadosSaida.ErrorException != null)
                    tcs.TrySetException(DadosSaida.ErrorException);
                else
                    tcs.TrySetResult(DadosSaida);
            });

            // If the token is already cancelled, Register runs at once, aborting the request and
            // cancelling the task before any response arrives.
            tokenCancelamento.Register(() =>
            {
                handle.Abort();
                tcs.TrySetCanceled();
            });

            return await tcs.Task;
        }

        public async Task<T> ExecutarRequisicaoAsync<T>(RestRequest requisicao, CancellationToken tokenCancelamento = default)
        {
            var resposta = await ExecutarRequisicaoAsync(requisicao, tokenCancelamento);
            
            // A null or empty body yields default(T), e.g. null for a class or 0 for int; the
            // status code is not examined before deserializing.
            if (string.IsNullOrEmpty(resposta.Content))
                return default(T);
            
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
                // The list is assigned only when it holds at least one certificate; a null list is
                // skipped by the null-conditional check.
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
                // HeadersPersonalizados must not be null here; its entries are added after the
                // fixed headers above.
                client.AddDefaultHeader(header.Key, header.Value);
            }
        }

        private RestClient CriarRestClient(ConfiguracaoRestClient configuracao)
        {
            var client = new RestClient(configuracao.UrlBase);
            
            // Timeout
            if (configuracao.Timeout.HasValue)
            {
                // TotalMilliseconds is truncated to int, so 30 seconds gives 30000 and 45 seconds
                // gives 45000; with no value the client keeps its own default.
                client.Timeout = (int)configuracao.Timeout.Value.TotalMilliseconds;
            }

            // Headers e configurações
            ConfigurarHeaders(client, configuracao);

            return client;
        }
    }
}
