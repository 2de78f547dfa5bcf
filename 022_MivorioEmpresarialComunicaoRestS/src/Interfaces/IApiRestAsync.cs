using System.Threading;
using System.Threading.Tasks;
using RestSharp;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Interfaces
{
    /// <summary>
    /// Interface que define os métodos para comunicação REST assíncrona com APIs
    /// </summary>
    public interface IApiRestAsync
    {
        /// <summary>
        /// Executa uma requisição REST de forma assíncrona
        /// </summary>
        /// <param name="requisicao">Objeto contendo os dados da requisição</param>
        /// <param name="tokenCancelamento">Token para cancelamento da operação</param>
        /// <returns>Resposta da requisição</returns>
        Task<IRestResponse> ExecutarRequisicaoAsync(RestRequest requisicao, CancellationToken tokenCancelamento = default);

        /// <summary>
        /// Executa uma requisição REST de forma assíncrona com tipagem automática
        /// </summary>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <param name="requisicao">Objeto contendo os dados da requisição</param>
        /// <param name="tokenCancelamento">Token para cancelamento da operação</param>
        /// <returns>Resultado da tipagem do corpo da resposta</returns>
        Task<T> ExecutarRequisicaoAsync<T>(RestRequest requisicao, CancellationToken tokenCancelamento = default);

        /// <summary>
        /// Atualiza a URL base do cliente REST
        /// </summary>
        /// <param name="novaUrlBase">Nova URL base para as requisições</param>
        void AtualizarUrlBase(string novaUrlBase);

        /// <summary>
        /// Obtém a URL base atual do cliente
        /// </summary>
        /// <returns>URL base atual</returns>
        string ObterUrlBaseAtual();

        /// <summary>
        /// Obtém o token Bearer atualmente configurado
        /// </summary>
        /// <returns>Token Bearer atual</returns>
        string ObterBearerToken();
    }
}
