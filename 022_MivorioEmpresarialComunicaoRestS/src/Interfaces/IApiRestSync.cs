using RestSharp;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Interfaces
{
    /// <summary>
    /// Interface que define os métodos para comunicação REST síncrona com APIs
    /// </summary>
    public interface IApiRestSync
    {
        /// <summary>
        /// Executa uma requisição REST de forma síncrona
        /// </summary>
        /// <param name="requisicao">Objeto contendo os dados da requisição</param>
        /// <returns>Resposta da requisição</returns>
        IRestResponse ExecutarRequisicao(RestRequest requisicao);

        /// <summary>
        /// Executa uma requisição REST de forma síncrona com tipagem automática
        /// </summary>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <param name="requisicao">Objeto contendo os dados da requisição</param>
        /// <returns>Resultado da tipagem do corpo da resposta</returns>
        T ExecutarRequisicao<T>(RestRequest requisicao);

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
    }
}
