/*
 * A CRUD contract over an HTTP resource: each call takes the request path and returns ResponseBase
 * envelopes. RetornoRequisicoes implements it, with bool payloads for writes and deletes.
 */
using Mivorio.Empresarial.EstruturaBaseApi.Entities;
using System.Collections.Generic;

namespace Mivorio.Empresarial.EstruturaBaseApi.Interfaces
{
    public interface IBaseCrud<T>
    {
        IEnumerable<ResponseBase<T>> BuscarTodos(string url, string token = null);
        ResponseBase<T> BuscarPorId(string url, string token = null);
        ResponseBase<bool> Gravar(T entidade, string url, string token = null);
        ResponseBase<bool> Alterar(T entidade, string url, string token = null);
        ResponseBase<bool> Deletar(string url, string token = null);
    }
}
