/*
 * Fetches the product JSON through Requests and deserializes it into T with Json.NET; request
 * failures propagate as HttpRequestException.
 */
using Newtonsoft.Json;
using Mivorio.CatalogoProdutoEan.Api;
using Mivorio.CatalogoProdutoEan.Enum;

namespace Mivorio.CatalogoProdutoEan.Services
{
    public static class Service
    {
        public static T BuscarProdutoByCodigoBarra<T>(string codigoBarra, string descricao) =>
            JsonConvert.DeserializeObject<T>(new Requests<T>().RequestGet(EUrlIntegracao.GetProduct, codigoBarra, descricao));
    }
}
