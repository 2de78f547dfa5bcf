using System.Collections.Generic;
using RestSharp;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Interfaces
{
    /// <summary>
    /// Interface que define os métodos para comunicação REST síncrona com APIs
    /// </summary>
    public interface IMivorioRestClientSync
    {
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
        /// Faz uma requisição GET para o endpoint especificado
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="parametros">Lista opcional de parâmetros de query</param>
        /// <returns>Resposta da requisição filtrada pelo campo específico</returns>
        string Get(string endpoint, Dictionary<string, object>? parametros = null);

        /// <summary>
        /// Faz uma requisição GET para o endpoint especificado
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="parametros">Lista opcional de parâmetros de query</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        T Get<T>(string endpoint, Dictionary<string, object>? parametros = null);

        /// <summary>
        /// Faz uma requisição POST com body JSON e retorna o campo específico da resposta
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON para o corpo da requisição</param>
        /// <returns>String contendo o valor do campo específico da resposta JSON</returns>
        string Post(string endpoint, object corpoRequisicao);

        /// <summary>
        /// Faz uma requisição POST com body JSON e retorna o resultado tipado
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON para o corpo da requisição</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da desserialização da campoRespostak</returns>
        T Post<T>(string endpoint, object corpoRequisicao);

        /// <summary>
        /// Faz uma requisição POST com URL dinâmica retornada no campo específico
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON</param>
        /// <param name="nomeCampoUrl">Nome do campo na resposta contendo a nova URL base</param>
        /// <returns>Resposta da requisição</returns>
        string PostComUrlDinamica(string endpoint, object corpoRequisicao, string nomeCampoUrl);

        /// <summary>
        /// Faz uma requisição POST com URL dinâmica e retorna resultado tipado
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON</param>
        /// <param name="nomeCampoUrl">Nome do campo na resposta contendo a nova URL base</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        T PostComUrlDinamica<T>(string endpoint, object corpoRequisicao, string nomeCampoUrl);

        /// <summary>
        /// Faz uma requisição PUT com body JSON
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON para o corpo da requisição</param>
        /// <returns>Resposta da requisição</returns>
        string Put(string endpoint, object corpoRequisicao);

        /// <summary>
        /// Faz uma requisição PUT com body JSON e retorna o resultado tipado
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="corpoRequisicao">Objeto que será serializado em JSON para o corpo da requisição</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da desserialização da resposta</returns>
        T Put<T>(string endpoint, object corpoRequisicao);

        /// <summary>
        /// Faz uma requisição DELETE
        /// </summary>
        /// <param name="endpoint">Caminho do endpoint</param>
        /// <param name="parametros">Lista opcional de parâmetros de query</param>
        /// <returns>Resposta da requisição</returns>
        string Delete(string endpoint, Dictionary<string, object>? parametros = null);
    }
}
