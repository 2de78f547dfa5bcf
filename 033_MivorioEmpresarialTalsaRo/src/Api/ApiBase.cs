/*
 * Wraps a RestSharp client for one JSON API whose replies come in an envelope with Sucesso,
 * Mensagens and Dados, and unwraps that envelope into typed results. Subclasses call
 * ExecutarRequisicao or ExecutarRequisicaoLista. Unless told to skip, these first make sure a
 * cached bearer token exists through ObterToken, then build the request with ConfigurarRequisicao.
 * The request then runs through a TaskCompletionSource bridge over the callback-based
 * ExecuteAsync. Before each call the TLS version and certificate callback are set on the
 * process-wide ServicePointManager, so they affect every other HTTP user in the process.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Newtonsoft.Json;
using RestSharp;
using Mivorio.Empresarial.TalsaRo.Api.Enums;
using Mivorio.Empresarial.TalsaRo.Entidades.Autenticacao;
using Mivorio.Empresarial.TalsaRo.Entidades.Municipio;
using Mivorio.Empresarial.TalsaRo.Entidades.Response;
using Mivorio.Empresarial.TalsaRo.Properties;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.Empresarial.TalsaRo.Api
{

    public class ApiBase
    {
        #region Atributos
        /// <summary>
        /// The base address comes from the production URL setting; every resource passed in is
        /// relative to it.
        /// </summary>
        private readonly IRestClient _api;
        /// <summary>
        /// Per-instance token cache; null until the first authenticated call, and replaced by
        /// ObterToken only once ExpiresIn has passed.
        /// </summary>
        private DadosToken _dadosToken;
        private readonly Autenticacao _autenticacao;

        /// <summary>
        /// Header names and values are read from application settings once, when the instance is
        /// created.
        /// </summary>
        private readonly string contentTypeHeader = Settings.Default.LabelContentTypeHeader;
        private readonly string contentTypeJson = Settings.Default.ContentTypeJson;
        private readonly string authorizationHeader = Settings.Default.AuthorizationHeader;
        private readonly string xApiKeyHeader = Settings.Default.LabelApiKeyHeader;
        private readonly string apiKey = Settings.Default.ApiKey;
        #endregion

        #region Construtores
        public ApiBase(Autenticacao autenticacao)
        {
            _api = new RestClient(Settings.Default.ApiUrlProducao);
            _autenticacao = autenticacao;
        }
        #endregion Construtores

        #region Métodos privados
        /// <summary>
        /// Builds a bare JSON request; headers and body are added afterwards by
        /// ConfigurarRequisicao.
        /// </summary>
        private RestRequest ObterRestRequest(Method metodo, string urlMetodo)
        {
            return new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };
        }

        /// <summary>
        /// Returns the Dados of a single-item envelope. Transport failures and status 0 raise
        /// ApiIndisponivelExcecao; an unparseable body or a failure with messages raises
        /// ApiTalsaRoExcecao.
        /// </summary>
        private async Task<T> ExecutarRequisicaoAsync<T>(RestRequest request)
        {
            // Both global settings are applied again before every request, so any other value set
            // on ServicePointManager elsewhere is overwritten here.
            ValidarSeguranca();

            DefinirTls();

            // ExecuteAsync reports through a callback, so this task is completed by hand inside
            // the callback and awaited at the end.
            var taskCompletionSource = new TaskCompletionSource<T>();

            _api.ExecuteAsync<T>(request, (response, asyncHandle) =>
            {
                try
                {
                // A StatusCode of 0 means no HTTP response arrived at all, so the failure is
                // reported as unavailability rather than as an API error.
                if (response.ErrorException != null || response.StatusCode == 0)
                {
                    taskCompletionSource.SetException(new ApiIndisponivelExcecao($"Não foi possível realizar a conexão com a API. Causa: {response.ErrorMessage}. "));
                    return;
                }

                // Resources whose name contains "Fila" answer with a list envelope even for a
                // single item, and the first element of Dados becomes the result. For example, the
                // POST to "Fila" from InserirNotaFila takes this branch.
                if (request.Resource.Contains("Fila"))
                {
                    var retornoRequisicaoLista = JsonConvert.DeserializeObject<RetornoRequisicaoDadosLista<T>>(response.Content);

                    if (retornoRequisicaoLista == null)
                    {
                        taskCompletionSource.SetException(new ApiTalsaRoExcecao("Erro ao converter os dados do retorno!"));
                        return;
                    }

                    // A failed envelope with an empty Mensagens list is not rejected; it falls
                    // through and its Dados is returned.
                    if (!retornoRequisicaoLista.Sucesso && retornoRequisicaoLista.Mensagens.Count > 0)
                    {
                        taskCompletionSource.SetException(new ApiTalsaRoExcecao(string.Join(",", retornoRequisicaoLista.Mensagens)));
                        return;
                    }
                    taskCompletionSource.SetResult(retornoRequisicaoLista.Dados[0]);
                    return;
                }

                var retornoRequisicao = JsonConvert.DeserializeObject<RetornoRequisicao<T>>(response.Content);

                if (retornoRequisicao == null)
                {
                    taskCompletionSource.SetException(new ApiTalsaRoExcecao("Erro ao converter os dados do retorno!"));
                    return;
                }

                if (!retornoRequisicao.Sucesso && retornoRequisicao.Mensagens.Count > 0)
                {
                    taskCompletionSource.SetException(new ApiTalsaRoExcecao(string.Join(",", retornoRequisicao.Mensagens)));
                    return;
                }
                taskCompletionSource.SetResult(retornoRequisicao.Dados);
                }
                catch (Exception)
                {
                    // Any exception raised while reading the response ends here, for example a
                    // null Mensagens or an empty Dados list. TrySetException does not throw if the
                    // task was already completed.
                    taskCompletionSource.TrySetException(new ApiTalsaRoExcecao("Erro ao converter os dados do retorno!"));
                }

            });
            return await taskCompletionSource.Task;
        }

        /// <summary>
        /// Follows the same flow as ExecutarRequisicaoAsync, but it always expects the list
        /// envelope and returns all of Dados, with no check on the resource name.
        /// </summary>
        private async Task<List<T>> ExecutarRequisicaoAsyncList<T>(RestRequest request)
        {
            ValidarSeguranca();

            DefinirTls();

            var taskCompletionSource = new TaskCompletionSource<List<T>>();

            _api.ExecuteAsync<List<T>>(request, (response, asyncHandle) =>
            {
                try
                {
                if (response.ErrorException != null || response.StatusCode == 0)
                {
                    taskCompletionSource.SetException(new ApiIndisponivelExcecao($"Não foi possível realizar a conexão com a API. Causa: {response.ErrorMessage}. "));
                    return;
                }

                var retornoRequisicao = JsonConvert.DeserializeObject<RetornoRequisicaoDadosLista<T>>(response.Content);

                if (retornoRequisicao == null)
                {
                    taskCompletionSource.SetException(new ApiTalsaRoExcecao("Erro ao converter os dados do retorno!"));
                    return;
                }

                if (!retornoRequisicao.Sucesso && retornoRequisicao.Mensagens.Count > 0)
                {
                    taskCompletionSource.SetException(new ApiTalsaRoExcecao(string.Join(",", retornoRequisicao.Mensagens)));
                    return;
                }
                taskCompletionSource.SetResult(retornoRequisicao.Dados);
                }
                catch (Exception)
                {
                    taskCompletionSource.TrySetException(new ApiTalsaRoExcecao("Erro ao converter os dados do retorno!"));
                }
            });

            return await taskCompletionSource.Task;
        }

        private void DefinirTls()
        {
            // The assignment replaces the whole protocol set, so only TLS 1.2 is enabled for
            // connections opened afterwards.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ServicePointManager.Expect100Continue = true;
        }


        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados)
        {
            var request = ObterRestRequest(metodo, urlMetodo);

            // Every request carries the API key and the JSON content type. The bearer header is
            // added only when a token string is cached, so calls made with ignorarToken still send
            // a token left over from an earlier authenticated call.
            request.AddHeader(xApiKeyHeader, apiKey);
            request.AddHeader(contentTypeHeader, contentTypeJson);

            if (!string.IsNullOrEmpty(_dadosToken?.AcessToken))
            {
                 request.AddHeader(authorizationHeader, "Bearer " + _dadosToken.AcessToken);
            }

            if (dados != null)
            {
                // For a RequestBody parameter, RestSharp uses the parameter name as the body's
                // content type, which is why the JSON content-type setting sits in the name slot.
                request.AddParameter(contentTypeJson, JsonConvert.SerializeObject(dados), ParameterType.RequestBody);
            }

            return request;
        }

        private void ValidarSeguranca()
        {
            // A server certificate is accepted only when the platform reports no chain, name or
            // availability errors.
            ServicePointManager.ServerCertificateValidationCallback =
                (sender, certificate, chain, sslPolicyErrors) =>
                {
                    return sslPolicyErrors == SslPolicyErrors.None;
                };
        }

        private async Task ObterToken()
        {
            // The cached token is reused while ExpiresIn is later than the local clock's current
            // time.
            if (_dadosToken != null && _dadosToken.ExpiresIn > System.DateTime.Now)
            {
                return;
            }

            if (string.IsNullOrEmpty(_autenticacao.InscricaoFederal) || string.IsNullOrEmpty(_autenticacao.ChaveConsumidor)
                                                                     || string.IsNullOrEmpty(_autenticacao.ChaveSecreta))
            {
                throw new ApiTalsaRoExcecao("Informações para autenticação inválidas! Por favor verifique: InscricaoFederal, ChaveConsumidor ou ChaveSecreta");
            }

            // The token call itself goes through the single-item path, with _autenticacao
            // serialized as the JSON body.
            var token = await ExecutarRequisicaoAsync<DadosToken>(ConfigurarRequisicao(Method.POST,
                "/Autenticacao/token", _autenticacao));

            if (token == null || token.AcessToken == null)
            {
                throw new ApiTalsaRoExcecao("Erro ao buscar token!");
            }

            // The token is stored only after the null checks, so a failed fetch leaves the
            // previous token, or null, in place.
            _dadosToken = token;
        }
        #endregion Métodos Privados

        #region Métodos
        protected async Task<T> ExecutarRequisicao<T>(Method metodo, string urlmetodo, object dados, bool ignorarToken = false)
        {
            if (!ignorarToken)
            {
                // The token must be fetched before ConfigurarRequisicao runs, because that is
                // where the Authorization header is read from _dadosToken.
                await ObterToken();
            }
            return await ExecutarRequisicaoAsync<T>(ConfigurarRequisicao(metodo, urlmetodo, dados));
        }

        protected async Task<List<T>> ExecutarRequisicaoLista<T>(Method metodo, string urlmetodo, object dados, bool ignorarToken = false)
        {
            if (!ignorarToken)
            {
                await ObterToken();
            }

            return await ExecutarRequisicaoAsyncList<T>(ConfigurarRequisicao(metodo, urlmetodo, dados));
        }
        #endregion Métodos
    }
}
