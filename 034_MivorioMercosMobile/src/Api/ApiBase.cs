using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Threading;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.MercosMobile.Api.Excecoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Newtonsoft.Json;
using RestSharp;

namespace Mivorio.MercosMobile.Api
{
    /// <summary>
    /// Base client. It builds authenticated JSON requests, retries on 429 and turns error responses
    /// into ApiRequisicaoExcecao.
    /// </summary>
    public class ApiBase
    {
        private readonly RestClient _api;
        private readonly string _aplicacaoToken;
        private readonly string _empresaToken;

        /// <summary>
        /// Base addresses of the production and sandbox services (before the API version); a run may
        /// point them at another host.
        /// </summary>
        public static string UrlProducao { get; set; } = "https://app.mercos.com/api/";

        public static string UrlHomologacao { get; set; } = "https://sandbox.mercos.com/api/";

        //Consulta utilizada para obter a
        //Url base da API de acordo com o ambiente de integração
        public ApiBase(string aplicacaoToken, string empresaToken, bool homologacao, string versionamentoApi)
        {
            _api = new RestClient(ValidarAmbienteIntegracao(homologacao, versionamentoApi));
            _aplicacaoToken = aplicacaoToken;
            _empresaToken = empresaToken;
        }

        //Consulta utilizada para validar 
        //Url de contato com a API por ambiente de integração
        private string ValidarAmbienteIntegracao(bool homologacao, string versionamentoApi)
        {
            if (homologacao == false)
                return UrlProducao + versionamentoApi + "/";

            return UrlHomologacao + versionamentoApi + "/";
        }

        //Consulta utilizada para Executar uma requisição do RestSharp
        private IRestResponse ExecutarRequisicao(RestRequest requisicao, int? codigoReferencia = null)
        {
            // RestSharp does not throw on HTTP error statuses, so every status is checked below.
            var retorno = _api.Execute(requisicao);

            //Caso a API devolva o código 429, a chamada será feita novamente.
            while (retorno.StatusCode == (HttpStatusCode)429)
            {
                // Waits for Retry-After, given in seconds or as a date, then retries. Without a
                // readable header the 429 is handled as an error below.
                var tempoEspera = ObterTempoEspera(retorno.Headers.FirstOrDefault(x => x.Name.ToUpper() == "RETRY-AFTER")?.Value?.ToString());
                if (tempoEspera == null)
                    break;
                Thread.Sleep(tempoEspera.Value);
                retorno = _api.Execute(requisicao);
            }

            //Caso a requisição seja da atualização de estoque em lote e retorne certa mensagem, significa que apenas algumas unidades não foram atualizadas, portanto não é necessário apresentar mensagem de falha inesperada
            if (retorno.StatusCode == (HttpStatusCode)422 && retorno.Content.Contains("Ocorreram erros de validação") && requisicao.Resource == UtilitarioEnumerador.BuscarDescricaoEnumerador(EnumIntegracoesUrls.AjustarEstoqueEmLote))
                return retorno;

            // The reference is only added to the error text when a caller passes one.
            var mensagemReferencia = "";
            if (codigoReferencia != null)
                mensagemReferencia = $"{(retorno.Content.Contains("/nota_fiscal") ? "Lançamento" : "Codigo")} : {codigoReferencia}\r\n";

            // This plain-text body is checked before TratamentoErro so the message can include the
            // requested address.
            if (retorno.Content == "Sem permissao para acessar recurso")
                throw new ApiRequisicaoExcecao(mensagemReferencia + retorno.Content + "\r\nEndereço: "+ retorno.ResponseUri.AbsoluteUri);
            TratamentoErro(retorno.StatusCode, retorno.Content, mensagemReferencia);

            return retorno;
        }

        //Lê o cabeçalho Retry-After em segundos ou em formato de data
        private TimeSpan? ObterTempoEspera(string retryAfter)
        {
            if (string.IsNullOrWhiteSpace(retryAfter))
                return null;
            if (int.TryParse(retryAfter.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out var segundos) && segundos >= 0)
                return TimeSpan.FromSeconds(segundos);
            if (DateTimeOffset.TryParse(retryAfter.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal, out var data))
            {
                var espera = data - DateTimeOffset.UtcNow;
                return espera > TimeSpan.Zero ? espera : TimeSpan.Zero;
            }
            return null;
        }

        //Consulta utilizada para tratar as mensagens retornadas pela Api
        private void TratamentoErro(HttpStatusCode status, string mensagem, string mensagemReferencia)
        {
            // Only 200 and 201 count as success; any other status raises an exception.
            var statusSucesso = new List<HttpStatusCode> { HttpStatusCode.OK, HttpStatusCode.Created };
            if (!statusSucesso.Contains(status) && string.IsNullOrEmpty(mensagem))
                throw new ApiRequisicaoExcecao("Erro não identificado.");

            if (statusSucesso.Contains(status)) return;
            try
            {
                // JSON bodies without "campo" are read as the warnings shape, and the rest as the
                // single or array error shape.
                if (IsJson(mensagem))
                {
                    if (!mensagem.Contains("\"campo\":"))
                    {
                        var erro = TentarDesserializar<ApiRetornoRequisicaoAvisos>(mensagem);
                        throw new ApiRequisicaoExcecao(mensagemReferencia + TratarMensagemErro(erro));
                    }

                    // The check accepts both "erros": [ with a space and "erros":[ without one.
                    if (mensagem.Contains("\"erros\": [") || mensagem.Contains("\"erros\":["))
                    {
                        var erro = TentarDesserializar<ApiRetornoRequisicaoMultiplo>(mensagem);
                        throw new ApiRequisicaoExcecao(mensagemReferencia + TratarMensagemErro(erro));
                    }
                    else
                    {
                        var erro = TentarDesserializar<ApiRetornoRequisicaoSimples>(mensagem);
                        throw new ApiRequisicaoExcecao(mensagemReferencia + TratarMensagemErro(erro));
                    }
                }
                else
                    throw new ApiRequisicaoExcecao(mensagemReferencia + " " + mensagem);
            }
            catch (Exception ex)
            {
                throw new ApiRequisicaoExcecao(ex.Message);
            }
        }

        //Valida se a mensagem informada está em formato Json
        private bool IsJson(string mensagem)
        {
            // Only the outer brackets are checked, so the text is not fully validated as JSON.
            mensagem = mensagem.Trim();
            return mensagem.StartsWith("{") && mensagem.EndsWith("}") || mensagem.StartsWith("[") && mensagem.EndsWith("]");
        }

        //Tenta deserealizar a mensagem informada
        private T TentarDesserializar<T>(string mensagem) where T : class
        {
            try
            {
                // Only JsonSerializationException is caught; a JsonReaderException raised by
                // broken JSON still propagates.
                return JsonConvert.DeserializeObject<T>(mensagem);
            }
            catch (JsonSerializationException)
            {
                return null;
            }
        }

        //Monta a requisição com os cabeçalhos de autenticação e o corpo em Json.
        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados)
        {
            var requisicao = new RestRequest { RequestFormat = DataFormat.Json, Method = metodo, Resource = urlMetodo };

            // The JSON content type and both tokens are added only when both tokens are non-empty;
            // otherwise the request goes without them.
            if (string.IsNullOrEmpty(_aplicacaoToken) == false && string.IsNullOrEmpty(_empresaToken) == false)
            {
                requisicao.AddHeader("Content-Type", "application/json");
                requisicao.AddHeader("ApplicationToken", _aplicacaoToken);
                requisicao.AddHeader("CompanyToken", _empresaToken);
            }

            // The body is serialized with the property attributes, so the Ignore rules on the
            // entities decide which fields are sent.
            if (dados != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(dados), ParameterType.RequestBody);

            return requisicao;
        }

        //Mensagem de erro para objeto de erro com multiplos itens
        private string TratarMensagemErro(ApiRetornoRequisicaoMultiplo dados)
        {
            if (dados == null)
                return "Erro de formato inesperado na resposta.";

            if (dados.Erros == null || !dados.Erros.Any())
                return $"Erro não identificado: {dados.Mensagem}\r\n";

            // Only the first error is shown, even when several are returned.
            var erro = dados.Erros.First();

            return $"{(erro.Campo == null ? "" : $"Campo: {erro.Campo} \r\n")}" + $"Mensagem: {erro.Mensagem}";
        }


        //Mensagem de erro para objeto de erro com item simples
        private string TratarMensagemErro(ApiRetornoRequisicaoSimples dados)
        {
            if (dados == null)
                return "Erro de formato inesperado na resposta.";

            if (dados.Erros == null)
                return $"Erro não identificado: {dados.Mensagem}\r\n";

            return $"{(dados.Erros.Campo == null ? "" : $"Campo: {dados.Erros.Campo} \r\n")}" + $"Mensagem: {dados.Erros.Mensagem}";
        }

        //Mensagem de erro para objeto de erro com item de avisos
        private string TratarMensagemErro(ApiRetornoRequisicaoAvisos dados)
        {
            string erro = null;

            if (dados?.Erros?.Count > 0)
                erro = $@"{(dados.Url != null ? $"Endpoint: {dados.Url}\r\n" : "")}Mensagem: {string.Join(", ", dados.Erros.FirstOrDefault())}.";
            else if ((dados?.Mensagem ?? "").ToUpper().Contains("JSON INVÁLIDO"))
                erro = "Ocorreu uma falha na integração com a API.";

            return (erro ?? "Erro não identificado.\r\n");
        }

        //Consulta utilizada para Executar uma requisição POST
        protected string ExecutarRequisicaoPostRetornoContent(string urlMetodo, object dados = null, int? codigoReferencia = null)
        {
            var retorno = ExecutarRequisicao(ConfigurarRequisicao(Method.POST, urlMetodo, dados), codigoReferencia);

            return retorno.Content;
        }

        //Consulta utilizada para Executar uma requisição POST
        protected string ExecutarRequisicaoPost(string urlMetodo, object dados = null, int? codigoReferencia = null)
        {
            var retorno = ExecutarRequisicao(ConfigurarRequisicao(Method.POST, urlMetodo, dados), codigoReferencia);

            // Returns the MEUSPEDIDOSID header, or null when the response does not have it.
            return retorno.Headers.FirstOrDefault(x => x.Name.ToUpper() == "MEUSPEDIDOSID")?.Value.ToString();
        }
        //Consulta utilizada para Executar uma requisição POST
        protected string ExecutarRequisicaoPost(RestRequest requisicaoPersonalizada, int? codigoReferencia = null)
        {
            var retorno = ExecutarRequisicao(requisicaoPersonalizada, codigoReferencia);

            return retorno.Headers.FirstOrDefault(x => x.Name.ToUpper() == "MEUSPEDIDOSID")?.Value.ToString();
        }

        //Consulta utilizada para Executar uma requisição GET
        protected string ExecutarRequisicaoGet(string urlMetodo, object dados = null)
        {
            // The GET call passes no reference code, so its error messages carry none.
            var retorno = ExecutarRequisicao(ConfigurarRequisicao(Method.GET, urlMetodo, dados));

            return retorno.Content;
        }

        //Consulta utilizada para Executar uma requisição PUT
        protected string ExecutarRequisicaoPut(string urlMetodo, object dados = null, int? codigoReferencia = null)
        {
            var retorno = ExecutarRequisicao(ConfigurarRequisicao(Method.PUT, urlMetodo, dados), codigoReferencia);

            return retorno.Headers.FirstOrDefault(x => x.Name.ToUpper() == "MEUSPEDIDOSID")?.Value.ToString();
        }
        //Consulta utilizada para Executar uma requisição PUT
        protected string ExecutarRequisicaoPut(RestRequest requisicaoPersonalizada, int? codigoReferencia = null)
        {
            var retorno = ExecutarRequisicao(requisicaoPersonalizada, codigoReferencia);

            return retorno.Headers.FirstOrDefault(x => x.Name.ToUpper() == "MEUSPEDIDOSID")?.Value.ToString();
        }

        //Consulta utilizada para Executar uma requisição DELETE
        protected void ExecutarRequisicaoDelete(string urlMetodo)
        {
            ExecutarRequisicao(ConfigurarRequisicao(Method.DELETE, urlMetodo, null));
        }
    }
}
