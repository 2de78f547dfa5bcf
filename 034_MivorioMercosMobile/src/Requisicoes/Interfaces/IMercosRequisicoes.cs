using System;
using System.Collections.Generic;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using RestSharp;

namespace Mivorio.MercosMobile.Requisicoes.Interfaces
{
    /// <summary>
    /// Interface de requisições base do Mercos Mobile.
    /// </summary>
    public interface IMercosRequisicoes<T>
    {
        /// <summary>
        /// Envia para o Mercos Mobile a entidade <typeparamref name="T"/> para inserir.
        /// </summary>
        /// <param name="entidade"></param>
        /// <param name="url"></param>
        /// <returns></returns>
        string Inserir(T entidade, EnumIntegracoesUrls url, int? codigoReferencia = null);

        /// <summary>
        /// Efetua inserção da entidade utilizando o request personalizado.
        /// </summary>
        /// <param name="requisicaoPersonalizada">RestRequest personalizado com os parametros abaixo: url,formato,cabeçalho e JsonBody (entidade serializada).</param>
        /// <returns></returns>
        string Inserir(RestRequest requisicaoPersonalizada, int? codigoReferencia = null);

        /// <summary>
        /// Envia para o Mercos Mobile a entidade <typeparamref name="T"/> para alterar.
        /// </summary>
        /// <param name="entidade"></param>
        /// <param name="codigo"></param>
        /// <param name="url"></param>
        /// <returns></returns>
        string Alterar(T entidade, long codigo, EnumIntegracoesUrls url, int? codigoReferencia = null);

        /// <summary>
        /// Envia para o Mercos Mobile a entidade <typeparamref name="T"/> para alterar.
        /// </summary>
        /// <param name="entidade"></param>
        /// <param name="url"></param>
        /// <returns></returns>
        string Alterar(T entidade, EnumIntegracoesUrls url, int? codigoReferencia = null);

        /// <summary>
        /// Efetua alteração da entidade utilizando o request personalizado.
        /// </summary>
        /// <param name="requisicaoPersonalizada"></param>
        /// <returns></returns>
        string Alterar(RestRequest requisicaoPersonalizada, int? codigoReferencia = null);

        /// <summary>
        /// Busca registro no Mercos Mobile de acordo com o <paramref name="codigo"/> informado.
        /// </summary>
        /// <param name="codigo">Código que será usado para a busca.</param>
        /// <param name="url">URL de acesso.</param>
        /// <returns></returns>
        T BuscarPorId(int codigo, EnumIntegracoesUrls url);

        /// <summary>
        /// Busca todos os registros da entidade <typeparamref name="T"/>.
        /// </summary>
        /// <param name="url">Referência do Endpoint.</param>
        /// <returns></returns>
        List<T> BuscarTodos(EnumIntegracoesUrls url, DateTime? dataAlteracao = null);
    }
}
